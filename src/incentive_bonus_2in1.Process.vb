' Builds a payout report for sales teams identified by 2 in 1 codes, reading sales, credit notes
' and scheme tables from MySQL when Button1 is clicked. Each ticked box among CheckBox1, 2, 3, 5
' and 6 appends one section to ListView1: a title row, a column header row, per-team detail rows
' and per-team totals rows. A section covers the single team code in ComboBox1, or every row of
' sales_twoinone when ComboBox1 reads "all". Each section also writes its per-team payout into a
' fixed cell of a one-row-per-team summary in ListView2, either adding rows or updating rows an
' earlier section added. The sections run in check-box order and share the row counter np and the
' flag cekWhileValidasi, and a final pass sums each ListView2 row.
Partial Public Class incentive_bonus_2in1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report in one pass. Every query is a parameterized MySqlCommand, and readers
    ''' are nested across three connections: conn3 for the team list, conn for per-team queries,
    ''' conn2 for per-product and scheme queries. A MySqlConnection serves only one open data reader
    ''' at a time, so an inner query cannot share its outer reader's connection. Every ListView1 row
    ''' gets ten sub-items, eleven cells in all, and each branch pads with "" or "0" to keep that
    ''' count, because later code reads cells back by index.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' np is the index of the last row added to ListView1. Detail rows are added right after np
        ' += 1, so after each add ListView1.Items.Item(np) is the row just added, which the
        ' styling and the bonus parsing below depend on. Each section ends with np at the next
        ' free index, where the following section adds its title row. Adding a row without moving
        ' np, or moving np without adding a row, shifts every later lookup by one.
        Dim np As Integer = 0
        ' Records which section created the ListView2 summary rows: 2, 3, 5 or 6 for the
        ' other-incentive, monthly, semester and yearly sections, and 0 while none of them has.
        ' The incentive section adds rows without setting it. A section that finds ListView2 empty
        ' adds a row per team and stores its number. Finding rows tagged with its own number, it
        ' keeps adding. Finding rows with another number, it only updates matching rows. Example:
        ' with CheckBox1 ticked, section 2 sees rows and flag 0, so it only fills cell 3 of
        ' existing rows.
        Dim cekWhileValidasi As Byte = 0
        Dim str As String
        ' Loop index used when a section searches ListView2 for the row whose text equals the
        ' current team code.
        Dim iip As Integer

        ' Both lists are rebuilt on every click. np starts at 0 to match the empty ListView1, so
        ' the first section's title row lands at index 0.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        ' Incentive section. With ComboBox1 empty this section, like every later one, is skipped
        ' whole and adds no rows, so np stays where it was.
        If CheckBox1.Checked = True Then
            If ComboBox1.Text <> "" Then

                ' hasil_total_penjualan and hasil_total_cn hold one team's whole-month sales and
                ' credit-note totals. Their difference picks the incentive tier for every product
                ' of that team. jumlah_item holds the sold quantity of the current product and
                ' revisi_item_cn its credited quantity.
                Dim hasil_total_penjualan, hasil_total_cn, target As Double
                Dim jumlah_item, revisi_item_cn As Integer
                ' total_incentive_2in1 sums the incentive of all products of the current team and
                ' is cleared once that team's totals row and summary row are written.
                ' revisi_incentive_2in1 receives the product's credited value for display; the
                ' payout itself uses credited quantities only.
                Dim total_incentive_2in1, revisi_incentive_2in1 As Double

                hasil_total_penjualan = 0
                hasil_total_cn = 0
                jumlah_item = 0
                ' target receives the product's sales value in the per-product query; tier
                ' selection below uses the team-wide net instead.
                target = 0
                revisi_item_cn = 0
                revisi_incentive_2in1 = 0
                total_incentive_2in1 = 0

                ' Title row naming the incentive month and year from ComboBox11 and TextBox2. It
                ' is added at index np without incrementing first, because np already points at
                ' the next free index (0 for the first section).
                item = ListView1.Items.Add("Incentive [ " & ComboBox11.Text & " " & TextBox2.Text & " ] :")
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
                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Header row. Detail rows fill these eleven columns in order: sold quantity and
                ' sales value at cells 4 and 5, credited quantity and value at 6 and 7, a blank at
                ' 8, then per-unit and total incentive at 9 and 10. Only the team totals row fills
                ' cell 8, with the net achievement.
                item = ListView1.Items.Add("2 In 1 Code")
                item.SubItems.Add("2 In 1 Name")
                item.SubItems.Add("Product Code ")
                item.SubItems.Add("Product Name")
                item.SubItems.Add("Count Of Item")
                item.SubItems.Add("Total Of Sales")
                item.SubItems.Add("Count Of CN Item")
                item.SubItems.Add("Total Of CN")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Incentive @ Product")
                item.SubItems.Add("Total Incentive")
                ' np now indexes the header row, so the first detail row is added at np + 1.
                np += 1
                With ListView1.Items.Item(np)
                    .BackColor = Color.BlueViolet
                    .ForeColor = Color.White
                    .Font = New Font(ListView1.Font, FontStyle.Bold)
                End With

                ' The literal "all" runs the section for every team in sales_twoinone. Any other
                ' text is used directly as one team code, with Label2.Text as its display name.
                If ComboBox1.Text = "all" Then

                    ' Opens conn3 only when it is not already open. The team reader DR3 on conn3
                    ' stays open for the whole loop, which is why the per-team queries need conn
                    ' and conn2.
                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    ' Teams arrive in kode_twoinone order. Each row supplies the code bound to
                    ' @kode and the name shown in column 1 of every row for that team.
                    Dim query3 As String = "select * from sales_twoinone order by kode_twoinone"
                    Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(query3, conn3)
                    Dim DR3 As MySql.Data.MySqlClient.MySqlDataReader = cmd3.ExecuteReader

                    ' One pass per team. The sums carried through the product loop are zeroed only
                    ' at the end of the pass, after the totals row and the ListView2 row have been
                    ' written.
                    While DR3.Read

                        ' conn is closed at the end of each team pass and reopened here for the
                        ' next team.
                        If conn.State = ConnectionState.Open Then Else conn.Open()

                        ' This is the team total for the incentive month in ComboBox11 / TextBox2.
                        ' GROUP BY makes the query return no row when the team sold nothing, so
                        ' the loop leaves the total at 0 rather than reading a NULL sum. Like the
                        ' per-product queries below, it counts status '1' documents only.
                        Dim query As String = "select sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        ' bulan with "huruf" turns the month text in ComboBox11 into the month
                        ' number compared with month(a.deli_date). TextBox2 supplies the year as
                        ' text for year(a.deli_date).
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                        Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader

                        Do While DR.Read

                            ' Grouping by one code yields at most one row. Its sum is read as a
                            ' string and converted implicitly to Double on assignment.
                            hasil_total_penjualan = DR.GetString("total_penjualan")

                        Loop
                        DR.Close()
                        cmd.Dispose()

                        ' Team credit-note total for the same code and month, status '1' only.
                        ' With no credit notes no row returns and hasil_total_cn keeps the 0 left
                        ' by the reset at the end of the previous team pass.
                        query = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                        cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        DR = cmd.ExecuteReader
                        Do While DR.Read
                            hasil_total_cn = DR.GetDouble("total_cn")
                        Loop
                        DR.Close()
                        cmd.Dispose()

                        ' Product list for the team: products with status '1' sales in the month,
                        ' UNION products with status '1' credit notes in the month. UNION drops
                        ' rows repeating the same code, product and name, so a product both sold
                        ' and credited appears once. A product only credited still gets a row,
                        ' with zero sales.
                        query = "select twoinone_code, product_code, product_name from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code,product_code union select twoinone_code, product_code, product_name from entry_credit_notes a,entry_credit_notes_item b where b.nomor = a.nomor and a.status = '1' and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and twoinone_code = @kode group by twoinone_code,product_code "
                        cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                        ' DR on conn stays open through the whole product loop, so every
                        ' per-product query below must run on conn2.
                        DR = cmd.ExecuteReader

                        Do While DR.Read()

                            ' np advances before Add so that Item(np) is this product row.
                            np += 1
                            item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                            ' The team name comes from the outer team reader DR3, not from the
                            ' product query.
                            item.SubItems.Add(DR3.GetString("nama_twoinone"))
                            item.SubItems.Add(DR.GetString("product_code"))
                            item.SubItems.Add(DR.GetString("product_name"))

                            ' conn2 is opened per product and closed after the scheme lookup at
                            ' the end of this product's pass.
                            If conn2.State = ConnectionState.Open Then Else conn2.Open()

                            ' a_isi marks whether the query just run returned a row. When none
                            ' returned, placeholder cells are added so cells 4 to 10 stay in their
                            ' columns.
                            Dim a_isi As Boolean = False
                            jumlah_item = 0
                            target = 0

                            ' These are the sales of this one product in the month, status '1'
                            ' only. jumlah_item takes the sold quantity used as the incentive
                            ' multiplier.
                            str = "select twoinone_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode and b.product_code = @produk group by twoinone_code,product_code "
                            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            cmd2.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                            cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                            Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                            ' At most one row returns, because the query filters one product and
                            ' groups by code and product.
                            While DR2.Read
                                a_isi = True
                                item.SubItems.Add(DR2.GetString("jumlah_item"))
                                ' The sold quantity, converted from its string, is the multiplier
                                ' of the per-unit incentive once the credited quantity is
                                ' subtracted.
                                jumlah_item = DR2.GetString("jumlah_item")
                                item.SubItems.Add(format_currency(DR2.GetString("total_penjualan")))
                                target = DR2.GetString("total_penjualan")
                            End While
                            DR2.Close()
                            cmd2.Dispose()

                            ' Product credited but not sold: cells 4 and 5 read 0 and jumlah_item
                            ' stays 0, so its incentive multiplier is minus the credited quantity.
                            If a_isi = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                            End If

                            ' Cleared before the credit-note query, so a product without credit
                            ' notes does not inherit the previous product's credited quantity.
                            a_isi = False
                            revisi_item_cn = 0
                            revisi_incentive_2in1 = 0

                            ' Credited quantity and value of this product in the same month,
                            ' status '1' only, grouped so at most one row returns.
                            str = "select sum(b.quantity) as jumlah_item,sum(b.total) as total_cn  from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and b.product_code = @produk and a.status = '1' group by a.twoinone_code,b.product_code"
                            cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                            cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                            DR2 = cmd2.ExecuteReader
                            While DR2.Read
                                a_isi = True
                                ' revisi_item_cn is subtracted from the sold quantity in every
                                ' tier amount: 12 sold and 2 credited pay the incentive on 10
                                ' units.
                                revisi_item_cn = DR2.GetString("jumlah_item")
                                item.SubItems.Add(revisi_item_cn)
                                item.SubItems.Add(format_currency(DR2.GetString("total_cn")))
                                revisi_incentive_2in1 = DR2.GetString("total_cn")
                            End While
                            DR2.Close()
                            cmd2.Dispose()

                            ' No credit note for the product: cells 6 and 7 read 0 and
                            ' revisi_item_cn stays 0.
                            If a_isi = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                            End If

                            ' From here a_isi tracks whether a scheme tier matched, which decides
                            ' whether the last three cells come from a tier or are placeholders.
                            a_isi = False

                            ' Incentive tiers of scheme ComboBox5 for this product. The query has
                            ' no ORDER BY, so rows arrive in whatever order the server returns
                            ' them, and the first row whose condition holds is the one paid.
                            str = "select * from scheme_incentive_2in1 where incentive_number = @nomor and product = @produk "
                            cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@nomor", ComboBox5.Text)
                            cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                            DR2 = cmd2.ExecuteReader
                            ' Each case ends with Exit While on a match, so at most one tier is
                            ' applied. Rows whose operator is none of the five strings are passed
                            ' over.
                            While DR2.Read

                                ' Every case compares the team's net monthly achievement, sales
                                ' minus credit notes, against the tier bounds, not this product's
                                ' own figures. So all products of a team fall into tiers chosen by
                                ' the same amount.
                                Select Case DR2.GetString("operator")

                                    ' Operator "<": net strictly between mulai_achievement and
                                    ' sampai_achievement. With bounds 10,000,000 and 20,000,000, a
                                    ' net of 15,000,000 matches, and a net of exactly 10,000,000
                                    ' does not.
                                    Case "<"
                                        If hasil_total_penjualan - hasil_total_cn > DR2.GetDouble("mulai_achievement") And hasil_total_penjualan - hasil_total_cn < DR2.GetDouble("sampai_achievement") Then
                                            item.SubItems.Add("")
                                            item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                            ' Total incentive is the per-unit incentive times sold
                                            ' minus credited units. Example: incentive 5,000, 12
                                            ' sold, 2 credited gives 5,000 × 10 = 50,000. More
                                            ' credited than sold gives a negative amount.
                                            item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                            ' The same product amount is added to the team sum
                                            ' shown on the totals row and copied into ListView2.
                                            total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                            a_isi = True
                                            Exit While
                                        End If

                                    ' Operator ">": only sampai_achievement is used, and the net
                                    ' must be strictly above it. mulai_achievement plays no part.
                                    Case ">"

                                        If hasil_total_penjualan - hasil_total_cn > DR2.GetDouble("sampai_achievement") Then
                                            item.SubItems.Add("")
                                            item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                            item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                            total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                            a_isi = True
                                            Exit While
                                        End If

                                    ' Operator "<=": inclusive range, so a net equal to
                                    ' mulai_achievement or sampai_achievement matches.
                                    Case "<="

                                        If hasil_total_penjualan - hasil_total_cn >= DR2.GetDouble("mulai_achievement") And hasil_total_penjualan - hasil_total_cn <= DR2.GetDouble("sampai_achievement") Then
                                            item.SubItems.Add("")
                                            item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                            item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                            total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                            a_isi = True
                                            Exit While
                                        End If

                                    ' Operator ">=": a net at or above sampai_achievement matches.
                                    ' Example: bound 20,000,000 and net 20,000,000 match here but
                                    ' not under ">".
                                    Case ">="

                                        If hasil_total_penjualan - hasil_total_cn >= DR2.GetDouble("sampai_achievement") Then
                                            item.SubItems.Add("")
                                            item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                            item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                            total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                            a_isi = True
                                            Exit While
                                        End If

                                    ' Operator "=": the net must equal mulai_achievement or
                                    ' sampai_achievement exactly, compared as Double values.
                                    Case "="

                                        If hasil_total_penjualan - hasil_total_cn = DR2.GetDouble("mulai_achievement") Or hasil_total_penjualan - hasil_total_cn = DR2.GetDouble("sampai_achievement") Then
                                            item.SubItems.Add("")
                                            item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                            item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                            total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                            a_isi = True
                                            Exit While
                                        End If
                                End Select
                            End While
                            ' Reader, command and conn2 are released per product, so the next
                            ' product starts on a freshly opened conn2.
                            DR2.Close()
                            cmd2.Dispose()
                            conn2.Close()

                            ' No tier matched, or the product has no scheme row: the three
                            ' trailing cells read blank, 0, 0, and nothing is added to the team
                            ' sum.
                            If a_isi = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                            End If

                        Loop

                        ' A team with zero sales in the month gets neither a totals row nor a
                        ' ListView2 row here, even if it had credited products listed above. Later
                        ' sections running in update mode then find no summary row for that team.
                        If hasil_total_penjualan <> 0 Then

                            np += 1
                            ' Team totals row: sales total in cell 5, credit-note total in cell 7,
                            ' net achievement in cell 8 and the incentive sum in cell 10.
                            item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                            item.SubItems.Add(DR3.GetString("nama_twoinone"))
                            item.SubItems.Add("")
                            item.SubItems.Add("Total All")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(hasil_total_penjualan))
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(hasil_total_cn))
                            ' Net achievement: the same amount every tier comparison above used
                            ' for this team.
                            item.SubItems.Add(format_currency(hasil_total_penjualan - hasil_total_cn))
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(total_incentive_2in1))

                            ' Summary row for the team: the incentive sum goes to cell 2. Cells 3
                            ' to 9 are left blank for the later sections and the final total.
                            Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                            Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                            Item2.SubItems.Add(format_currency(total_incentive_2in1))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")

                            ' np indexes the totals row here, so only that row is tinted and
                            ' bolded.
                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                        End If
                        ' The product reader is closed only now, after its loop. conn then closes
                        ' and is reopened for the next team.
                        DR.Close()
                        cmd.Dispose()
                        conn.Close()

                        ' Clears the per-team sums; without this the next team's totals and tiers
                        ' would include this team's figures.
                        total_incentive_2in1 = 0
                        hasil_total_penjualan = 0
                        hasil_total_cn = 0

                    End While
                    ' All teams done: the team reader and conn3 are released.
                    DR3.Close()
                    cmd3.Dispose()
                    conn3.Close()

                Else

                    ' Single-team branch: ComboBox1.Text is the team code bound to @kode, and
                    ' Label2.Text supplies the name shown in column 1.
                    If conn.State = ConnectionState.Open Then Else conn.Open()

                    ' Team sales total as in the all-teams branch. With no sales no row returns
                    ' and the total keeps its initial 0.
                    Dim query As String = "select sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader

                    Do While DR.Read

                        ' The string sum is converted implicitly to Double; this net feeds every
                        ' tier comparison for the team.
                        hasil_total_penjualan = DR.GetString("total_penjualan")

                    Loop
                    DR.Close()
                    cmd.Dispose()

                    ' Team credit-note total for the same month, status '1' only. No row leaves it
                    ' at 0.
                    query = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    DR = cmd.ExecuteReader
                    Do While DR.Read
                        ' GetDouble reads the sum directly; the team net below is
                        ' hasil_total_penjualan minus this value.
                        hasil_total_cn = DR.GetDouble("total_cn")
                    Loop
                    DR.Close()
                    cmd.Dispose()

                    ' The product list here comes from the team's sales rows of the month, grouped
                    ' by product, with no status condition. Products with credit notes but no
                    ' sales in the month get no row. Each listed product's shown figures are read
                    ' again below with the status '1' filter.
                    query = "select twoinone_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code,product_code "
                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                    DR = cmd.ExecuteReader

                    ' One detail row per product. np advances first so Item(np) is this row.
                    Do While DR.Read

                        np += 1
                        item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                        ' Label2.Text gives the name; this branch has no team reader to read it
                        ' from.
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add(DR.GetString("product_code"))
                        item.SubItems.Add(DR.GetString("product_name"))

                        ' conn2 carries the per-product queries while DR stays open on conn, and
                        ' it is closed again after the scheme lookup.
                        If conn2.State = ConnectionState.Open Then Else conn2.Open()

                        Dim a_isi As Boolean = False
                        jumlah_item = 0
                        target = 0

                        ' Status '1' sales of this one product in the month. jumlah_item becomes
                        ' the quantity the per-unit incentive is multiplied by.
                        str = "select twoinone_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode and b.product_code = @produk group by twoinone_code,product_code "
                        Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd2.Parameters.AddWithValue("@kode", ComboBox1.Text)
                        cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                        Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                        ' At most one row returns, because the query filters a single product and
                        ' groups by code and product.
                        While DR2.Read
                            a_isi = True
                            item.SubItems.Add(DR2.GetString("jumlah_item"))
                            jumlah_item = DR2.GetString("jumlah_item")
                            item.SubItems.Add(format_currency(DR2.GetString("total_penjualan")))
                            target = DR2.GetString("total_penjualan")
                        End While
                        DR2.Close()
                        cmd2.Dispose()

                        ' No status '1' sales for the product: cells 4 and 5 read 0 and
                        ' jumlah_item stays 0.
                        If a_isi = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                        End If

                        ' Cleared so a product without credit notes keeps no credited quantity
                        ' from the previous product.
                        a_isi = False
                        revisi_item_cn = 0
                        revisi_incentive_2in1 = 0

                        ' Credited quantity and value of this product in the month, status '1'
                        ' only.
                        str = "select sum(b.quantity) as jumlah_item,sum(b.total) as total_cn  from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and b.product_code = @produk and a.status = '1' group by a.twoinone_code,b.product_code"
                        cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@kode", ComboBox1.Text)
                        cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                        DR2 = cmd2.ExecuteReader
                        While DR2.Read
                            a_isi = True
                            ' The credited quantity is subtracted from the sold quantity before
                            ' the per-unit incentive is applied.
                            revisi_item_cn = DR2.GetString("jumlah_item")
                            item.SubItems.Add(revisi_item_cn)
                            item.SubItems.Add(format_currency(DR2.GetString("total_cn")))
                            revisi_incentive_2in1 = DR2.GetString("total_cn")
                        End While
                        DR2.Close()
                        cmd2.Dispose()

                        ' No credit note: cells 6 and 7 read 0.
                        If a_isi = False Then
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                        End If

                        ' a_isi now marks whether a tier matched, deciding between tier cells and
                        ' placeholders.
                        a_isi = False

                        ' Tiers of scheme ComboBox5 for this product, in server order; the first
                        ' row whose condition holds is paid.
                        str = "select * from scheme_incentive_2in1 where incentive_number = @nomor and product = @produk "
                        cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@nomor", ComboBox5.Text)
                        cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                        DR2 = cmd2.ExecuteReader
                        ' Exit While inside each case stops the loop at the first matching tier.
                        While DR2.Read

                            ' The comparison uses the team's net, hasil_total_penjualan minus
                            ' hasil_total_cn, for every product of the team.
                            Select Case DR2.GetString("operator")

                                ' Operator "<": net strictly between mulai_achievement and
                                ' sampai_achievement.
                                Case "<"
                                    If hasil_total_penjualan - hasil_total_cn > DR2.GetDouble("mulai_achievement") And hasil_total_penjualan - hasil_total_cn < DR2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                        ' Per-unit incentive times sold minus credited units.
                                        ' Example: incentive 3,000, 8 sold, none credited gives
                                        ' 24,000.
                                        item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                        ' Added to the team sum shown on the totals row and copied
                                        ' to ListView2 cell 2.
                                        total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                        a_isi = True
                                        Exit While
                                    End If

                                ' Operator ">": net strictly above sampai_achievement;
                                ' mulai_achievement is not consulted.
                                Case ">"

                                    If hasil_total_penjualan - hasil_total_cn > DR2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                        total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                        a_isi = True
                                        Exit While
                                    End If

                                ' Operator "<=": inclusive range between the two bounds.
                                Case "<="

                                    If hasil_total_penjualan - hasil_total_cn >= DR2.GetDouble("mulai_achievement") And hasil_total_penjualan - hasil_total_cn <= DR2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                        total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                        a_isi = True
                                        Exit While
                                    End If

                                ' Operator ">=": net at or above sampai_achievement.
                                Case ">="

                                    If hasil_total_penjualan - hasil_total_cn >= DR2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                        total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                        a_isi = True
                                        Exit While
                                    End If

                                ' Operator "=": net equal to either bound exactly.
                                Case "="

                                    If hasil_total_penjualan - hasil_total_cn = DR2.GetDouble("mulai_achievement") Or hasil_total_penjualan - hasil_total_cn = DR2.GetDouble("sampai_achievement") Then
                                        item.SubItems.Add("")
                                        item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                        item.SubItems.Add(format_currency(Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)))
                                        total_incentive_2in1 += Convert.ToDouble(DR2.GetString("incentive")) * (jumlah_item - revisi_item_cn)
                                        a_isi = True
                                        Exit While
                                    End If
                            End Select
                        End While
                        ' Per-product cleanup; conn2 is reopened for the next product.
                        DR2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                        ' No tier matched: blank, 0, 0 complete the row and the team sum is
                        ' unchanged.
                        If a_isi = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                        End If


                    Loop

                    ' In this branch the totals row is written even when the team had no sales,
                    ' unlike the all-teams branch.
                    np += 1
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")
                    item.SubItems.Add("Total All")
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(hasil_total_penjualan))
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(hasil_total_cn))
                    ' Net achievement, the amount every tier comparison used.
                    item.SubItems.Add(format_currency(hasil_total_penjualan - hasil_total_cn))
                    item.SubItems.Add("")
                    item.SubItems.Add(format_currency(total_incentive_2in1))

                    ' np is the totals row just added.
                    ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                    ' Summary row: incentive sum in cell 2, cells 3 to 9 blank for the later
                    ' sections.
                    Item2 = ListView2.Items.Add(ComboBox1.Text)
                    Item2.SubItems.Add(Label2.Text)
                    Item2.SubItems.Add(format_currency(total_incentive_2in1))
                    Item2.SubItems.Add("")
                    Item2.SubItems.Add("")
                    Item2.SubItems.Add("")
                    Item2.SubItems.Add("")
                    Item2.SubItems.Add("")
                    Item2.SubItems.Add("")
                    Item2.SubItems.Add("")

                    ' Sums cleared after use; this branch runs for one team only.
                    total_incentive_2in1 = 0
                    hasil_total_penjualan = 0
                    hasil_total_cn = 0
                    ' The product reader is closed after its loop, then conn.
                    DR.Close()
                    cmd.Dispose()
                    conn.Close()

                End If


                ' Blank separator row. The second increment leaves np at the index where the next
                ' section's title row will be added.
                np += 1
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
                ' np now equals the row count, the index of the next title row.
                np += 1

            End If
        End If

        ' Other-incentive section: a flat per-unit incentive per product from
        ' scheme_incentive_lain_2in1, with no achievement tiers. Sales come from the month in
        ' ComboBox12 and TextBox3.
        If CheckBox2.Checked = True Then
            If ComboBox1.Text <> "" Then

                ' totalIncentiveOther sums the team's other incentive and is cleared per team.
                ' jumlah_item_cn is the product's credited quantity and jumlah_cn its credited
                ' value.
                Dim jumlah_cn, totalIncentiveOther As Double
                Dim jumlah_item_cn As Integer

                totalIncentiveOther = 0
                jumlah_item_cn = 0
                jumlah_cn = 0

                ' Title row at index np, left there by the previous section's closing increment,
                ' or 0 when this is the first section.
                item = ListView1.Items.Add("Other Incentive [ " & ComboBox12.Text & " " & TextBox3.Text & " ] :")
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
                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Header for this section: sold quantity at cell 4, credited quantity at 5,
                ' incentive title at 6, per-unit incentive at 7 and total at 8. Cells 9 and 10
                ' stay blank.
                item = ListView1.Items.Add("2 In 1 Code")
                item.SubItems.Add("2 In 1 Name")
                item.SubItems.Add("Product Code ")
                item.SubItems.Add("Product Name")
                item.SubItems.Add("Count Of Item")
                item.SubItems.Add("Count Of CN Item")
                item.SubItems.Add("Name Of Incentive")
                item.SubItems.Add("Incentive @ Product")
                item.SubItems.Add("Total Incentive")
                item.SubItems.Add("")
                item.SubItems.Add("")
                ' np indexes this header row; detail rows start at np + 1.
                np += 1
                With ListView1.Items.Item(np)
                    .BackColor = Color.BlueViolet
                    .ForeColor = Color.White
                    .Font = New Font(ListView1.Font, FontStyle.Bold)
                End With

                ' "all" walks every team in sales_twoinone; otherwise ComboBox1.Text is the single
                ' code.
                If ComboBox1.Text = "all" Then

                    ' conn3 holds the team reader for the whole loop, so per-team and per-product
                    ' queries go to conn and conn2.
                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim query3 As String = "select * from sales_twoinone order by kode_twoinone"
                    Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(query3, conn3)
                    Dim DR3 As MySql.Data.MySqlClient.MySqlDataReader = cmd3.ExecuteReader

                    ' One pass per team; totalIncentiveOther is cleared at the end of the pass,
                    ' after the merge into ListView2.
                    While DR3.Read

                        ' conn is reopened here for each team and closed at the end of the pass.
                        If conn.State = ConnectionState.Open Then Else conn.Open()

                        ' Sales come from the month in ComboBox12 / TextBox3, as in the
                        ' single-team branch.
                        Dim query As String = "select twoinone_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code,product_code "
                        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox12.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox3.Text)
                        cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                        Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader

                        ' One row per product sold in the month. The grouped query already carries
                        ' the sold quantity written to cell 4.
                        Do While DR.Read

                            np += 1
                            item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                            item.SubItems.Add(DR3.GetString("nama_twoinone"))
                            item.SubItems.Add(DR.GetString("product_code"))
                            item.SubItems.Add(DR.GetString("product_name"))
                            ' Sold quantity shown straight from the grouped query; it is also the
                            ' base quantity of every scheme amount below.
                            item.SubItems.Add(DR.GetString("jumlah_item"))

                            If conn2.State = ConnectionState.Open Then Else conn2.Open()

                            ' a_isi first marks a credit-note row and is then reused to mark that
                            ' the current row's scheme cells are filled. a_isi2 marks that the
                            ' product has any scheme row at all.
                            Dim a_isi As Boolean = False
                            Dim a_isi2 As Boolean = False
                            ' Reset per product so a product without credit notes does not inherit
                            ' the previous product's quantity.
                            jumlah_item_cn = 0
                            jumlah_cn = 0

                            ' Credited quantity and value of this product, status '1' only,
                            ' grouped so at most one row returns.
                            str = "select sum(b.quantity) as jumlah_item,sum(b.total) as total_cn  from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and b.product_code = @produk and a.status = '1' group by a.twoinone_code,b.product_code"
                            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                            ' The credit-note month and year here are ComboBox11 and TextBox2, the
                            ' incentive section's month, while the sales above use ComboBox12 and
                            ' TextBox3.
                            cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                            cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                            cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                            Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                            While DR2.Read
                                a_isi = True
                                ' The credited quantity is written to cell 5 and subtracted from
                                ' the sold quantity in each scheme amount below.
                                jumlah_item_cn = DR2.GetString("jumlah_item")
                                item.SubItems.Add(jumlah_item_cn)
                                jumlah_cn = DR2.GetString("total_cn")
                            End While
                            DR2.Close()
                            cmd2.Dispose()

                            ' No credit note: cell 5 reads 0 and jumlah_item_cn stays 0.
                            If a_isi = False Then
                                item.SubItems.Add("0")
                            End If

                            ' Cleared so that a_isi now means the scheme cells of the current row
                            ' are filled.
                            a_isi = False
                            a_isi2 = False

                            ' All scheme rows of ComboBox6 for the product apply. There is no
                            ' operator or threshold, so a product with two incentive rows earns
                            ' both amounts.
                            str = "select * from scheme_incentive_lain_2in1 where incentive_number = @nomor and product = @produk "
                            cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@nomor", ComboBox6.Text)
                            cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                            DR2 = cmd2.ExecuteReader
                            ' a_isi2 is set for any scheme row; if it stays False the row is
                            ' padded after the loop.
                            While DR2.Read
                                a_isi2 = True
                                ' The first scheme row fills cells 6 to 10 of the product row
                                ' already added.
                                If a_isi = False Then
                                    item.SubItems.Add(DR2.GetString("title_incentive"))
                                    item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                    ' The sold quantity is read as a string; subtracting the
                                    ' Integer credited quantity converts it implicitly to a
                                    ' number. Example: incentive 2,000, 10 sold, 3 credited gives
                                    ' 2,000 × 7 = 14,000.
                                    item.SubItems.Add(format_currency(DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ' Each applied scheme row adds its amount to the team sum.
                                    totalIncentiveOther += DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)
                                    a_isi = True
                                Else
                                    ' Each further scheme row gets a row of its own repeating the
                                    ' product columns, with np advanced first so Item(np) stays
                                    ' the last row added.
                                    np += 1
                                    item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add(DR.GetString("product_code"))
                                    item.SubItems.Add(DR.GetString("product_name"))
                                    item.SubItems.Add(DR.GetString("jumlah_item"))
                                    ' The credited quantity is repeated so the extra row carries
                                    ' the same base as the first.
                                    item.SubItems.Add(jumlah_item_cn)
                                    item.SubItems.Add(DR2.GetString("title_incentive"))
                                    item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                    item.SubItems.Add(format_currency(DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ' The extra row's amount is added to the team sum as well.
                                    totalIncentiveOther += DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)
                                End If
                            End While
                            DR2.Close()
                            cmd2.Dispose()

                            ' conn2 closes per product and reopens for the next.
                            conn2.Close()

                            ' No scheme row for the product: five blank cells complete the row.
                            If a_isi2 = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If

                        Loop

                        ' Team totals row, written even when the team sold no product in the
                        ' month; then the sum is still 0.
                        np += 1
                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                        item.SubItems.Add("")
                        item.SubItems.Add("Total Other Incentive")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        ' The team's other-incentive sum sits in cell 8 of the totals row.
                        item.SubItems.Add(format_currency(totalIncentiveOther))
                        item.SubItems.Add("")
                        item.SubItems.Add("")

                        ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                        ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                        ' Merges the team's other incentive into ListView2 cell 3, following the
                        ' rule held in cekWhileValidasi: add rows when this section started the
                        ' summary, otherwise update rows already there.
                        If ListView2.Items.Count <> 0 Then

                            ' Flag 2 means this section created the summary rows for earlier
                            ' teams, so this team gets a new row as well.
                            If cekWhileValidasi = 2 Then

                                Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                                Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add(format_currency(totalIncentiveOther))
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")


                            Else
                                ' Update mode: every ListView2 row whose text equals the team code
                                ' gets cell 3 replaced. A team without such a row gets no other
                                ' incentive in the summary.
                                For iip = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(iip).Text = DR3.GetString("kode_twoinone") Then
                                        ' Only cell 3 changes; the incentive in cell 2 written by
                                        ' the incentive section is kept.
                                        ListView2.Items.Item(iip).SubItems.Item(3).Text = format_currency(totalIncentiveOther)
                                    End If
                                Next
                            End If

                        Else

                            ' ListView2 is empty, so this section starts the summary, with the
                            ' other incentive in cell 3, and claims it with flag 2.
                            Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                            Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add(format_currency(totalIncentiveOther))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            ' From now on this section, for the remaining teams, adds rows instead
                            ' of searching.
                            cekWhileValidasi = 2

                        End If

                        ' The product reader is closed after its loop, then conn.
                        DR.Close()
                        cmd.Dispose()
                        conn.Close()
                        ' Cleared so the next team's sum starts from zero.
                        totalIncentiveOther = 0

                    End While
                    ' All teams done: the team reader and conn3 are released.
                    DR3.Close()
                    cmd3.Dispose()
                    conn3.Close()

                Else

                    ' Single-team branch: ComboBox1.Text is the code and Label2.Text the name.
                    If conn.State = ConnectionState.Open Then Else conn.Open()

                    ' Status '1' sales of the team in the ComboBox12 / TextBox3 month, one row per
                    ' product with its sold quantity.
                    Dim query As String = "select twoinone_code, product_code, product_name, sum(b.quantity) as jumlah_item,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code,product_code "
                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox12.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox3.Text)
                    cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader

                    ' One row per sold product; np advances first so Item(np) is this row.
                    Do While DR.Read

                        np += 1
                        item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                        ' The name comes from Label2, as there is no team reader in this branch.
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add(DR.GetString("product_code"))
                        item.SubItems.Add(DR.GetString("product_name"))
                        item.SubItems.Add(DR.GetString("jumlah_item"))

                        If conn2.State = ConnectionState.Open Then Else conn2.Open()

                        Dim a_isi As Boolean = False
                        Dim a_isi2 As Boolean = False
                        ' Reset per product before the credit-note lookup.
                        jumlah_item_cn = 0
                        jumlah_cn = 0

                        ' Credited quantity and value of this product, status '1' only.
                        str = "select sum(b.quantity) as jumlah_item,sum(b.total) as total_cn  from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and b.product_code = @produk and a.status = '1' group by a.twoinone_code,b.product_code"
                        Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@kode", ComboBox1.Text)
                        ' As in the all-teams branch, the credit-note month is taken from
                        ' ComboBox11 and TextBox2.
                        cmd2.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd2.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                        Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                        While DR2.Read
                            a_isi = True
                            ' The credited quantity goes to cell 5 and reduces every scheme amount
                            ' of the product.
                            jumlah_item_cn = DR2.GetString("jumlah_item")
                            item.SubItems.Add(jumlah_item_cn)
                            jumlah_cn = DR2.GetString("total_cn")
                        End While
                        DR2.Close()
                        cmd2.Dispose()

                        ' No credit note: cell 5 reads 0.
                        If a_isi = False Then
                            item.SubItems.Add("0")
                        End If

                        ' a_isi is reused from here to mark that the current row's scheme cells
                        ' are filled.
                        a_isi = False
                        a_isi2 = False

                        ' Every scheme row of ComboBox6 for the product applies, without
                        ' thresholds.
                        str = "select * from scheme_incentive_lain_2in1 where incentive_number = @nomor and product = @produk "
                        cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@nomor", ComboBox6.Text)
                        cmd2.Parameters.AddWithValue("@produk", DR.GetString("product_code"))
                        DR2 = cmd2.ExecuteReader
                        While DR2.Read
                            a_isi2 = True
                            ' The first scheme row completes the current product row.
                            If a_isi = False Then
                                item.SubItems.Add(DR2.GetString("title_incentive"))
                                item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                ' Per-unit incentive times sold minus credited units: incentive
                                ' 1,500, 6 sold, 1 credited gives 7,500.
                                item.SubItems.Add(format_currency(DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                totalIncentiveOther += DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)
                                a_isi = True
                            Else
                                ' Further scheme rows each get their own row repeating the product
                                ' columns.
                                np += 1
                                item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add(DR.GetString("product_code"))
                                item.SubItems.Add(DR.GetString("product_name"))
                                item.SubItems.Add(DR.GetString("jumlah_item"))
                                item.SubItems.Add(jumlah_item_cn)
                                item.SubItems.Add(DR2.GetString("title_incentive"))
                                item.SubItems.Add(format_currency(DR2.GetString("incentive")))
                                item.SubItems.Add(format_currency(DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ' Every applied scheme row adds to the team sum.
                                totalIncentiveOther += DR2.GetDouble("incentive") * (DR.GetString("jumlah_item") - jumlah_item_cn)
                            End If
                        End While
                        a_isi = False
                        DR2.Close()
                        cmd2.Dispose()

                        ' conn2 closes per product.
                        conn2.Close()

                        ' No scheme row for the product: five blank cells complete it.
                        If a_isi2 = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                    Loop

                    ' Team totals row with the other-incentive sum in cell 8.
                    np += 1
                    item = ListView1.Items.Add(ComboBox1.Text)
                    item.SubItems.Add(Label2.Text)
                    item.SubItems.Add("")
                    item.SubItems.Add("Total Other Incentive")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                    ' The sum printed is totalIncentiveOther, also the value merged into ListView2
                    ' below.
                    item.SubItems.Add(format_currency(totalIncentiveOther))
                    item.SubItems.Add("")
                    item.SubItems.Add("")

                    ' Same merge rule as in the all-teams branch, writing ListView2 cell 3 under
                    ' flag 2.
                    If ListView2.Items.Count <> 0 Then

                        ' This section already owns the summary, so a new row is added.
                        If cekWhileValidasi = 2 Then

                            Item2 = ListView2.Items.Add(ComboBox1.Text)
                            Item2.SubItems.Add(Label2.Text)
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add(format_currency(totalIncentiveOther))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")


                        Else
                            ' Update mode: rows whose text is the team code get cell 3 replaced.
                            For iip = 0 To ListView2.Items.Count - 1
                                If ListView2.Items.Item(iip).Text = ComboBox1.Text Then
                                    ListView2.Items.Item(iip).SubItems.Item(3).Text = format_currency(totalIncentiveOther)
                                End If
                            Next
                        End If

                    Else

                        ' Empty summary: this section adds the team's row and claims it with flag
                        ' 2.
                        Item2 = ListView2.Items.Add(ComboBox1.Text)
                        Item2.SubItems.Add(Label2.Text)
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add(format_currency(totalIncentiveOther))
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        ' Marks this section as owner of the summary rows.
                        cekWhileValidasi = 2

                    End If


                    ' Styling comes after the merge; np is still the totals row, because the merge
                    ' only touches ListView2.
                    ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                    ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)


                    ' The product reader and conn are released.
                    DR.Close()
                    cmd.Dispose()
                    conn.Close()

                    ' Cleared after the totals row and the merge have used it.
                    totalIncentiveOther = 0

                End If
                ' Blank separator row; the second increment leaves np at the next section's title
                ' index.
                np += 1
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
                np += 1

            End If
        End If

        ' Monthly bonus section: one row per team with its net achievement for the month and a
        ' bonus chosen from scheme_bonus_2in1.
        If CheckBox3.Checked = True Then
            If ComboBox1.Text <> "" Then

                ' total_penjualan and total_achiev accumulate the chosen tier's bonus and
                ' bonus_prestasi columns and are cleared per team. t_bon holds the team's
                ' credit-note total and b_bon its net achievement.
                Dim total_penjualan, total_achiev As Double
                ' a_isi: the team had a sales row. a: a fallback tier matched. val: any fallback
                ' tier row was read.
                Dim a_isi, val, a As Boolean
                Dim b_bon, t_bon As Double

                total_penjualan = 0
                total_achiev = 0
                t_bon = 0
                b_bon = 0

                ' Title row naming the bonus month from ComboBox13 and TextBox4.
                item = ListView1.Items.Add("Bonus Of Month [ " & ComboBox13.Text & " " & TextBox4.Text & " ] :")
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
                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Header: cell 3 net achievement, cell 4 bonus, cell 5 bonus prestasi. The
                ' ListView2 merge copies cells 4 and 5 of the team's row.
                item = ListView1.Items.Add("2 In 1 Code")
                item.SubItems.Add("2 In 1 Name")
                item.SubItems.Add("")
                item.SubItems.Add("Total Of Achievement")
                item.SubItems.Add("Bonus")
                item.SubItems.Add("Bonus Prestasi")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                np += 1
                With ListView1.Items.Item(np)
                    .BackColor = Color.BlueViolet
                    .ForeColor = Color.White
                    .Font = New Font(ListView1.Font, FontStyle.Bold)
                End With

                ' "all" walks every team; otherwise the single code in ComboBox1 is used.
                If ComboBox1.Text = "all" Then

                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim query3 As String = "select * from sales_twoinone order by kode_twoinone"
                    Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(query3, conn3)
                    Dim DR3 As MySql.Data.MySqlClient.MySqlDataReader = cmd3.ExecuteReader

                    While DR3.Read

                        ' Cleared per team so a team without sales gets the zero row below.
                        a_isi = False

                        If conn.State = ConnectionState.Open Then Else conn.Open()
                        ' Cleared per team so a team without credit notes subtracts nothing.
                        t_bon = 0

                        ' Team credit-note total, status '1' only, grouped to at most one row.
                        Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                        ' The credit notes subtracted are those of the month in ComboBox11 and
                        ' TextBox2.
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                        Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                        Do While DR.Read
                            ' GetDouble reads the grouped sum; no row leaves t_bon at 0.
                            t_bon = DR.GetDouble("total_cn")
                        Loop
                        DR.Close()
                        cmd.Dispose()

                        ' Team sales total for the month in ComboBox13 and TextBox4, grouped to at
                        ' most one row.
                        query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                        cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                        cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox13.Text, "huruf"))
                        cmd.Parameters.AddWithValue("@tahun", TextBox4.Text)
                        cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                        DR = cmd.ExecuteReader

                        ' With no sales the loop body never runs and a_isi stays False.
                        Do While DR.Read

                            ' The team has a sales row, so the zero row below is skipped.
                            a_isi = True
                            np += 1
                            item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                            item.SubItems.Add(DR3.GetString("nama_twoinone"))
                            item.SubItems.Add("")
                            ' Net achievement: sales 50,000,000 less credit notes 2,000,000 gives
                            ' 48,000,000 in cell 3.
                            b_bon = DR.GetDouble("total_penjualan") - t_bon
                            item.SubItems.Add(format_currency(b_bon))

                            ' conn2 serves the scheme lookups while DR stays open on conn.
                            If conn2.State = ConnectionState.Open Then Else conn2.Open()
                            ' First lookup: tiers flagged acuan_nilai_tertinggi '1' whose
                            ' sampai_achievement is at or below the net. With no ORDER BY, when
                            ' several qualify, the first row the server returns is used.
                            str = "select * from scheme_bonus_2in1 where bonus_number = @nomor and acuan_nilai_tertinggi = '1' and sampai_achievement <= @total"
                            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@nomor", ComboBox7.Text)
                            ' The net is bound as a Double parameter, so the comparison runs in
                            ' SQL.
                            cmd2.Parameters.AddWithValue("@total", DR.GetDouble("total_penjualan") - t_bon)
                            Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                            ' Only one row is read, through If rather than a loop; when none
                            ' qualifies the fallback tiers are tried.
                            If DR2.Read Then
                                ' nilai_persen "1": the bonus is a percentage of net achievement
                                ' and the bonus prestasi cell stays blank. Otherwise the fixed
                                ' bonus and bonus_prestasi amounts are shown.
                                If DR2.GetString("nilai_persen") = "1" Then
                                    ' bonus_persen has its dots replaced by commas before the
                                    ' string is divided by 100, so the implicit conversion expects
                                    ' a comma decimal separator. Example: "2.5" becomes "2,5",
                                    ' read as 2.5, and a net of 48,000,000 gives 0.025 ×
                                    ' 48,000,000 = 1,200,000.
                                    item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ' In percentage mode the running sum adds the row's bonus
                                    ' column, not the computed percentage amount.
                                    total_penjualan += DR2.GetDouble("bonus")
                                Else
                                    ' Fixed mode: cell 4 gets bonus and cell 5 bonus_prestasi, the
                                    ' two cells copied into ListView2.
                                    item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                    item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ' Both columns of the fixed tier are accumulated per team.
                                    total_penjualan += DR2.GetDouble("bonus")
                                    total_achiev += DR2.GetDouble("bonus_prestasi")
                                End If
                            Else
                                ' The first reader must close before the fallback command runs on
                                ' the same conn2.
                                DR2.Close()
                                cmd2.Dispose()
                                ' val stays False if the fallback query returns no rows at all.
                                val = False
                                ' Fallback tiers flagged acuan_nilai_tertinggi '0' are checked in
                                ' turn against the net with their operator, as in the incentive
                                ' section. Exit Do stops at the first match.
                                str = "select * from scheme_bonus_2in1 where bonus_number = @nomor and acuan_nilai_tertinggi = '0' "
                                cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                                cmd2.Parameters.AddWithValue("@nomor", ComboBox7.Text)
                                DR2 = cmd2.ExecuteReader
                                ' Each tier row is tested; the first one whose condition holds
                                ' fills cells 4 to 10.
                                Do While DR2.Read
                                    val = True
                                    ' a is cleared for each tier row, so after the loop it is True
                                    ' only when the loop ended through a match.
                                    a = False
                                    Select Case DR2.GetString("operator")
                                        ' Operator "<": net strictly between mulai_achievement and
                                        ' sampai_achievement.
                                        Case "<"
                                            ' The net is recomputed from the row as sales minus
                                            ' t_bon for each comparison, the same value as b_bon.
                                            If DR.GetDouble("total_penjualan") - t_bon > DR2.GetDouble("mulai_achievement") And DR.GetDouble("total_penjualan") - t_bon < DR2.GetDouble("sampai_achievement") Then
                                                If DR2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                    total_achiev += DR2.GetDouble("bonus_prestasi")
                                                End If
                                                ' Marks the match before leaving the loop, which
                                                ' keeps the zero padding below from running.
                                                a = True
                                                Exit Do
                                            End If
                                        ' Operator ">": net strictly above sampai_achievement.
                                        Case ">"
                                            If DR.GetDouble("total_penjualan") - t_bon > DR2.GetDouble("sampai_achievement") Then
                                                If DR2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                    total_achiev += DR2.GetDouble("bonus_prestasi")
                                                End If
                                                a = True
                                                Exit Do
                                            End If
                                        ' Operator "<=": inclusive range between the two bounds.
                                        Case "<="
                                            If DR.GetDouble("total_penjualan") - t_bon >= DR2.GetDouble("mulai_achievement") And DR.GetDouble("total_penjualan") - t_bon <= DR2.GetDouble("sampai_achievement") Then
                                                If DR2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                    total_achiev += DR2.GetDouble("bonus_prestasi")
                                                End If
                                                a = True
                                                Exit Do
                                            End If
                                        ' Operator ">=": net at or above sampai_achievement.
                                        Case ">="
                                            If DR.GetDouble("total_penjualan") - t_bon >= DR2.GetDouble("sampai_achievement") Then
                                                If DR2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                    total_achiev += DR2.GetDouble("bonus_prestasi")
                                                End If
                                                a = True
                                                Exit Do
                                            End If
                                        ' Operator "=": net exactly equal to either bound.
                                        Case "="
                                            If DR.GetDouble("total_penjualan") - t_bon = DR2.GetDouble("mulai_achievement") Or DR.GetDouble("total_penjualan") - t_bon = DR2.GetDouble("sampai_achievement") Then
                                                If DR2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                    item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")
                                                    total_penjualan += DR2.GetDouble("bonus")
                                                    total_achiev += DR2.GetDouble("bonus_prestasi")
                                                End If
                                                a = True
                                                Exit Do
                                            End If
                                    End Select
                                Loop
                                ' No fallback tier matched: bonus and bonus prestasi read 0,
                                ' followed by five blanks.
                                If a = False Then
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If
                                ' val stays False when no fallback tier row exists at all; the
                                ' loop above never ran and these seven cells are added.
                                If val = False Then
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                End If
                            End If
                            ' Scheme reader, command and conn2 released per sales row.
                            DR2.Close()
                            cmd2.Dispose()
                            conn2.Close()
                        Loop

                        ' No sales row for the team: a row of zeros is written so the team still
                        ' appears and Item(np) below is this team's row.
                        If a_isi = False Then
                            np += 1
                            item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                            item.SubItems.Add(DR3.GetString("nama_twoinone"))
                            item.SubItems.Add("")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("0")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                        End If

                        ' The summary merge works as in the other-incentive section, but with flag
                        ' 3. Cells are copied from ListView1.Items.Item(np), which must still be
                        ' this team's last detail row, where cell 4 is the bonus and cell 5 the
                        ' bonus prestasi. Adding any ListView1 row between the team's detail
                        ' rows and this block would copy the wrong cells.
                        If ListView2.Items.Count <> 0 Then

                            If cekWhileValidasi = 3 Then

                                Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                                Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(4).Text)
                                Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(5).Text)
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")

                            Else

                                For iip = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(iip).Text = DR3.GetString("kode_twoinone") Then
                                        ListView2.Items.Item(iip).SubItems.Item(4).Text = ListView1.Items.Item(np).SubItems(4).Text
                                        ListView2.Items.Item(iip).SubItems.Item(5).Text = ListView1.Items.Item(np).SubItems(5).Text
                                    End If
                                Next

                            End If

                        Else

                            Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                            Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(4).Text)
                            Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(5).Text)
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")

                            cekWhileValidasi = 3
                        End If

                        ' The sales reader and conn are released at the end of the team pass.
                        DR.Close()
                        cmd.Dispose()
                        conn.Close()
                        ' Per-team sums cleared for the next team.
                        total_penjualan = 0
                        total_achiev = 0

                    End While
                    ' All teams done: the team reader and conn3 are released.
                    DR3.Close()
                    cmd3.Dispose()
                    conn3.Close()

                Else

                    ' Single-team branch: ComboBox1.Text is the code and Label2.Text the name.
                    If conn.State = ConnectionState.Open Then Else conn.Open()
                    ' t_bon starts at 0 so no credit notes means nothing is subtracted.
                    t_bon = 0

                    Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                    ' As in the all-teams branch, the credit-note month comes from ComboBox11 and
                    ' TextBox2.
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox11.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox2.Text)
                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                    Do While DR.Read
                        t_bon = DR.GetDouble("total_cn")
                    Loop
                    DR.Close()
                    cmd.Dispose()

                    ' Cleared before the sales query; it stays False when the team has no sales in
                    ' the month.
                    a_isi = False

                    ' Team sales total for the ComboBox13 / TextBox4 month, grouped to at most one
                    ' row.
                    query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@bulan", bulan(ComboBox13.Text, "huruf"))
                    cmd.Parameters.AddWithValue("@tahun", TextBox4.Text)
                    cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                    DR = cmd.ExecuteReader

                    ' At most one pass; the body writes the team's single bonus row.
                    Do While DR.Read

                        a_isi = True
                        np += 1
                        item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add("")
                        ' Net achievement shown in cell 3; example: 30,000,000 sales less
                        ' 1,000,000 credited gives 29,000,000.
                        b_bon = DR.GetDouble("total_penjualan") - t_bon
                        item.SubItems.Add(format_currency(b_bon))

                        If conn2.State = ConnectionState.Open Then Else conn2.Open()
                        ' First lookup on tiers flagged acuan_nilai_tertinggi '1' with
                        ' sampai_achievement at or below the net; the first returned row is used.
                        str = "select * from scheme_bonus_2in1 where bonus_number = @nomor and acuan_nilai_tertinggi = '1' and sampai_achievement <= @total"
                        Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@nomor", ComboBox7.Text)
                        cmd2.Parameters.AddWithValue("@total", DR.GetDouble("total_penjualan") - t_bon)
                        Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                        ' One row read; no qualifying row sends the code to the fallback tiers.
                        If DR2.Read Then
                            If DR2.GetString("nilai_persen") = "1" Then
                                ' Percentage mode: bonus_persen with dots turned into commas,
                                ' converted implicitly, then divided by 100 and multiplied by the
                                ' net. "1.5" on a net of 29,000,000 gives 435,000.
                                item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_penjualan += DR2.GetDouble("bonus")
                            Else
                                ' Fixed mode: bonus in cell 4 and bonus_prestasi in cell 5, both
                                ' later copied to ListView2.
                                item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                total_penjualan += DR2.GetDouble("bonus")
                                total_achiev += DR2.GetDouble("bonus_prestasi")
                            End If
                        Else
                            ' The first reader is closed before a new command runs on conn2.
                            DR2.Close()
                            cmd2.Dispose()
                            ' Fallback tiers flagged acuan_nilai_tertinggi '0' are tested in order
                            ' with their operator.
                            str = "select * from scheme_bonus_2in1 where bonus_number = @nomor and acuan_nilai_tertinggi = '0' "
                            cmd2 = New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                            cmd2.Parameters.AddWithValue("@nomor", ComboBox7.Text)
                            DR2 = cmd2.ExecuteReader
                            ' val records whether any fallback tier row was read.
                            val = False
                            Do While DR2.Read
                                val = True
                                ' a is cleared per tier and set only when that tier matches.
                                a = False
                                Select Case DR2.GetString("operator")
                                    ' Operator "<": strict range between mulai_achievement and
                                    ' sampai_achievement.
                                    Case "<"
                                        If DR.GetDouble("total_penjualan") - t_bon > DR2.GetDouble("mulai_achievement") And DR.GetDouble("total_penjualan") - t_bon < DR2.GetDouble("sampai_achievement") Then
                                            If DR2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                                total_achiev += DR2.GetDouble("bonus_prestasi")
                                            End If
                                            a = True
                                            Exit Do
                                        End If
                                    ' Operator ">": net strictly above sampai_achievement.
                                    Case ">"
                                        If DR.GetDouble("total_penjualan") - t_bon > DR2.GetDouble("sampai_achievement") Then
                                            If DR2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                                total_achiev += DR2.GetDouble("bonus_prestasi")
                                            End If
                                            a = True
                                            Exit Do
                                        End If
                                    ' Operator "<=": inclusive range.
                                    Case "<="
                                        If DR.GetDouble("total_penjualan") - t_bon >= DR2.GetDouble("mulai_achievement") And DR.GetDouble("total_penjualan") - t_bon <= DR2.GetDouble("sampai_achievement") Then
                                            If DR2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                                total_achiev += DR2.GetDouble("bonus_prestasi")
                                            End If
                                            a = True
                                            Exit Do
                                        End If
                                    ' Operator ">=": net at or above sampai_achievement.
                                    Case ">="
                                        If DR.GetDouble("total_penjualan") - t_bon >= DR2.GetDouble("sampai_achievement") Then
                                            If DR2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                                total_achiev += DR2.GetDouble("bonus_prestasi")
                                            End If
                                            a = True
                                            Exit Do
                                        End If
                                    ' Operator "=": net equal to either bound.
                                    Case "="
                                        If DR.GetDouble("total_penjualan") - t_bon = DR2.GetDouble("mulai_achievement") Or DR.GetDouble("total_penjualan") - t_bon = DR2.GetDouble("sampai_achievement") Then
                                            If DR2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency((Replace(DR2.GetString("bonus_persen"), ".", ",") / 100) * (DR.GetDouble("total_penjualan") - t_bon)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus")))
                                                item.SubItems.Add(format_currency(DR2.GetString("bonus_prestasi")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")
                                                total_penjualan += DR2.GetDouble("bonus")
                                                total_achiev += DR2.GetDouble("bonus_prestasi")
                                            End If
                                            a = True
                                            Exit Do
                                        End If
                                End Select
                            Loop
                            ' No tier matched: 0 bonus, 0 bonus prestasi, five blanks.
                            If a = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                            ' No fallback tier rows existed: the same zero cells are added.
                            If val = False Then
                                item.SubItems.Add("0")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If
                        End If
                        ' Scheme reader and conn2 released.
                        DR2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                    Loop

                    ' No sales row: a zero row is written so the merge below still has a row at np
                    ' to copy from.
                    If a_isi = False Then
                        np += 1
                        item = ListView1.Items.Add(ComboBox1.Text)
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add("")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("0")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                    End If

                    ' Same merge as in the all-teams branch. np must still be the team's last
                    ' detail row when cells 4 and 5 are copied.
                    If ListView2.Items.Count <> 0 Then

                        If cekWhileValidasi = 3 Then

                            Item2 = ListView2.Items.Add(ComboBox1.Text)
                            Item2.SubItems.Add(Label2.Text)
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(4).Text)
                            Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(5).Text)
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")

                        Else

                            For iip = 0 To ListView2.Items.Count - 1
                                If ListView2.Items.Item(iip).Text = ComboBox1.Text Then
                                    ListView2.Items.Item(iip).SubItems.Item(4).Text = ListView1.Items.Item(np).SubItems(4).Text
                                    ListView2.Items.Item(iip).SubItems.Item(5).Text = ListView1.Items.Item(np).SubItems(5).Text
                                End If
                            Next

                        End If

                    Else

                        Item2 = ListView2.Items.Add(ComboBox1.Text)
                        Item2.SubItems.Add(Label2.Text)
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(4).Text)
                        Item2.SubItems.Add(ListView1.Items.Item(np).SubItems(5).Text)
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")

                        cekWhileValidasi = 3
                    End If

                    ' The sales reader and conn are released.
                    DR.Close()
                    cmd.Dispose()
                    conn.Close()
                    ' Sums cleared after the team is done.
                    total_penjualan = 0
                    total_achiev = 0

                End If

                ' Blank separator row; np ends at the next section's title index.
                np += 1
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
                np += 1

            End If
        End If

        ' CheckBox4 adds no rows and no summary values.
        If CheckBox4.Checked = True Then
        End If

        If CheckBox5.Checked = True Then
            If ComboBox1.Text <> "" Then

                Dim targetInterval, t1bulan, targetInterval12, targetInterval22, target6bln, semesterI As Double
                ' b is the current year and d the current month of the walk; f and g are the end
                ' year and end month. p records whether the single month had sales.
                Dim b, d, f, g, p As Integer
                ' isi keeps the month walk going, and isi2 marks that the current month returned a
                ' sales row.
                Dim isi, isi1, isi2 As Boolean

                ' isi1 is the all-months-hit flag. It is set True here and again for each team and
                ' semester, and turned False by any month at or under target and by any month
                ' without sales.
                isi1 = True
                isi = True
                target6bln = 0
                semesterI = 0
                targetInterval12 = 0
                targetInterval22 = 0
                t1bulan = 0
                targetInterval = 0
                isi2 = False

                ' Title row; this section takes its months from the scheme rows, not from a combo
                ' box.
                item = ListView1.Items.Add("Bonus Of Semester :")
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
                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)
                ' Header: semester in cell 3, month 4, year 5, achievement 6, target 7, status 8.
                ' Totals rows put "Bonus : amount" in cell 8, which is parsed back below.
                item = ListView1.Items.Add("2 In 1 Code")
                item.SubItems.Add("2 In 1 Name")
                item.SubItems.Add("")
                item.SubItems.Add("Semester")
                item.SubItems.Add("Month")
                item.SubItems.Add("Year")
                item.SubItems.Add("Achievement")
                item.SubItems.Add("Target")
                item.SubItems.Add("Status")
                item.SubItems.Add("")
                item.SubItems.Add("")
                np += 1
                With ListView1.Items.Item(np)
                    .BackColor = Color.BlueViolet
                    .ForeColor = Color.White
                    .Font = New Font(ListView1.Font, FontStyle.Bold)
                End With

                If ComboBox1.Text = "all" Then

                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim query3 As String = "select * from sales_twoinone order by kode_twoinone"
                    Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(query3, conn3)
                    Dim DR3 As MySql.Data.MySqlClient.MySqlDataReader = cmd3.ExecuteReader

                    ' One pass per team; the scheme rows are re-read for each team on conn2.
                    While DR3.Read

                        ' Per-team reset of the semester sums.
                        semesterI = 0
                        target6bln = 0
                        isi1 = True

                        ' conn2 carries the scheme reader for the whole team pass and is closed
                        ' after it.
                        If conn2.State = ConnectionState.Open Then Else conn2.Open()
                        str = "select * from scheme_bonus_semester_2in1 where bonus_number = @nomor "
                        Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@nomor", ComboBox9.Text)
                        Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                        ' Each scheme row defines both semesters. With several rows for the same
                        ' number, each produces its own semester blocks, and the later row's
                        ' bonuses replace targetInterval12 and targetInterval22.
                        While DR2.Read
                            ' Start and end years are read as Int16.
                            b = DR2.GetInt16("year_awal_semester1")
                            f = DR2.GetInt16("year_akhir_semester1")
                            ' Start and end month names are turned into month numbers with bulan
                            ' and "huruf", the numbers compared with month() in the queries.
                            d = bulan(DR2.GetString("bulan_awal_semester1"), "huruf")
                            g = bulan(DR2.GetString("bulan_akhir_semester1"), "huruf")

                            If conn.State = ConnectionState.Open Then Else conn.Open()
                            ' Same year and month at both ends: the semester is a single month and
                            ' no walk is needed.
                            If b = f And d = g Then
                                targetInterval = 0
                                ' Credit-note total of the team for that month, status '1' only.
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' Sales total of the team for that month, grouped to at most one
                                ' row.
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                ' twoinone_code comes back when the month has sales, Nothing when
                                ' it has none: 1 or 0.
                                p = If(cmd.ExecuteScalar Is Nothing, 0, 1)
                                ' The month target is added whether or not the month had sales, so
                                ' target6bln covers every month listed.
                                target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                                ' The month had sales: month row, then totals row.
                                If p > 0 Then
                                    DR = cmd.ExecuteReader
                                    Do While DR.Read
                                        np += 1
                                        item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Semester I")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        ' Month net achievement: sales 12,000,000 less credit
                                        ' notes 500,000 gives 11,500,000.
                                        t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                        item.SubItems.Add(format_currency(t1bulan))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                        ' A month hits only when the net is strictly above
                                        ' target_per_bulan; equal counts as No Target and clears
                                        ' isi1.
                                        If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            isi1 = False
                                        End If
                                        item.SubItems.Add("")
                                        item.SubItems.Add("")
                                        ' Month nets accumulate into the semester achievement
                                        ' compared with target6bln in cumulative mode.
                                        semesterI += t1bulan
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()

                                    ' Totals row for the one-month semester, with the bonus text
                                    ' in cell 8.
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester I")
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(semesterI))
                                    item.SubItems.Add(format_currency(target6bln))
                                    ' value_cummulative "0": bonus only when every month hit its
                                    ' target. Otherwise the bonus is paid when the semester net
                                    ' exceeds the summed target. Example, cumulative: 9,000 and
                                    ' 13,000 against 10,000 each give 22,000 > 20,000, paid
                                    ' although one month missed.
                                    If DR2.GetString("value_cummulative") = "0" Then
                                        If isi1 = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        End If
                                    Else
                                        If semesterI > target6bln Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            isi1 = False
                                        End If
                                    End If
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")

                                    ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                                Else
                                    ' No sales in the month: the achievement cell shows the credit
                                    ' notes as a negative amount, but semesterI is not reduced by
                                    ' them. The month counts as missed.
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    isi1 = False
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester I")
                                    item.SubItems.Add("")
                                    ' In this no-sales path the totals row shows achievement 0.
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(target6bln))
                                    If DR2.GetString("value_cummulative") = "0" Then
                                        If isi1 = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        End If
                                    Else
                                        If semesterI > target6bln Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            isi1 = False
                                        End If
                                    End If
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)
                                End If

                            Else

                                ' Multi-month semester: walks months from d, rolling to January of
                                ' the next year after December, until month g has been processed.
                                isi = True
                                While isi = True
                                    ' The stop test runs before the month is processed, so month g
                                    ' is the last one handled. Example: d = 11, g = 2 processes
                                    ' 11, 12, 1, 2, with b rising by one after 12. Only the month
                                    ' number is compared, not the end year f.
                                    If d = g Then
                                        isi = False
                                    End If
                                    targetInterval = 0

                                    Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                    Do While DR.Read
                                        targetInterval = DR.GetDouble("total_cn")
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()

                                    isi2 = False
                                    query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    ' Each walked month adds its target, sales or not.
                                    target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                                    DR = cmd.ExecuteReader
                                    Do While DR.Read
                                        isi2 = True
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Semester I")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        ' Month net, sales less that month's credit notes.
                                        t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                        item.SubItems.Add(format_currency(t1bulan))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                        ' Strictly above target hits; otherwise the month is No
                                        ' Target and isi1 turns False.
                                        If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            isi1 = False
                                        End If
                                        item.SubItems.Add("")
                                        item.SubItems.Add("")
                                        semesterI += t1bulan
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()

                                    ' No sales row for the month: a No Target row with the
                                    ' negative credit-note amount, and isi1 turns False.
                                    If isi2 = False Then
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Semester I")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        item.SubItems.Add(format_currency(-targetInterval))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                        item.SubItems.Add("No Target")
                                        item.SubItems.Add("")
                                        item.SubItems.Add("")
                                        isi1 = False
                                    End If

                                    ' Advance to the next month, rolling December into January of
                                    ' the next year.
                                    If d = 12 Then
                                        b = b + 1
                                        d = 1
                                    Else
                                        d += 1
                                    End If
                                End While

                                ' Totals row for the multi-month semester I.
                                np += 1
                                item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester I")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(semesterI))
                                item.SubItems.Add(format_currency(target6bln))
                                ' Same bonus rule as the one-month case: all months hit, or
                                ' cumulative net above summed target.
                                If DR2.GetString("value_cummulative") = "0" Then
                                    If isi1 = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    End If
                                Else
                                    If semesterI > target6bln Then
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        isi1 = False
                                    End If
                                End If
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                            End If

                            targetInterval12 = Replace(Split(ListView1.Items.Item(np).SubItems(8).Text, " : ")(1), ".", "")

                            ' Semester II bounds come from the same scheme row.
                            b = DR2.GetInt16("year_awal_semester2")
                            f = DR2.GetInt16("year_akhir_semester2")
                            d = bulan(DR2.GetString("bulan_awal_semester2"), "huruf")
                            g = bulan(DR2.GetString("bulan_akhir_semester2"), "huruf")
                            semesterI = 0
                            target6bln = 0
                            isi1 = True
                            t1bulan = 0
                            targetInterval = 0

                            ' Single-month semester II.
                            If b = f And d = g Then
                                targetInterval = 0
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                isi2 = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                ' Month target added whether or not there were sales.
                                target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                                DR = cmd.ExecuteReader
                                Do While DR.Read()
                                    isi2 = True
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    ' Month net for semester II.
                                    t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                    item.SubItems.Add(format_currency(t1bulan))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                    If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        isi1 = False
                                    End If
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    semesterI += t1bulan
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' Month had sales: one totals row follows.
                                If isi2 = True Then
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester II")
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(semesterI))
                                    item.SubItems.Add(format_currency(target6bln))
                                    If DR2.GetString("value_cummulative") = "0" Then
                                        If isi1 = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        End If
                                    Else
                                        If semesterI > target6bln Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            isi1 = False
                                        End If
                                    End If

                                Else
                                    ' No sales: a month row with the negative credit-note amount,
                                    ' then a totals row showing 0 achievement.
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    isi1 = False
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Semester II")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(target6bln))
                                    If DR2.GetString("value_cummulative") = "0" Then
                                        If isi1 = False Then
                                            item.SubItems.Add("Bonus : 0")
                                        Else
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        End If
                                    Else
                                        If semesterI > target6bln Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                            isi1 = False
                                        End If
                                    End If
                                End If
                                ' These two trailing cells complete whichever totals row was
                                ' written above.
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ' np is the totals row written in either path.
                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                            Else

                                ' Multi-month semester II walk, same stepping and stop rule as
                                ' semester I.
                                isi = True
                                While isi = True

                                    ' Stop flag set before the month is processed, so month g is
                                    ' the last one handled.
                                    If d = g Then
                                        isi = False
                                    End If

                                    targetInterval = 0
                                    Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                    Do While DR.Read
                                        targetInterval = DR.GetDouble("total_cn")
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()

                                    isi2 = False
                                    query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    ' Every walked month adds its target.
                                    target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                                    DR = cmd.ExecuteReader
                                    Do While DR.Read()
                                        isi2 = True
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Semester II")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        ' Month net for semester II.
                                        t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                        item.SubItems.Add(format_currency(t1bulan))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                        If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            isi1 = False
                                        End If
                                        item.SubItems.Add("")
                                        item.SubItems.Add("")
                                        semesterI += t1bulan
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()

                                    ' No sales row for the month: No Target with the negative
                                    ' credit-note amount.
                                    If isi2 = False Then
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Semester II")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        item.SubItems.Add(format_currency(-targetInterval))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                        item.SubItems.Add("No Target")
                                        item.SubItems.Add("")
                                        item.SubItems.Add("")
                                        isi1 = False
                                    End If

                                    ' Month step with December rolling over to January of the next
                                    ' year.
                                    If d = 12 Then
                                        b = b + 1
                                        d = 1
                                    Else
                                        d += 1
                                    End If
                                End While

                                ' Totals row for the multi-month semester II.
                                np += 1
                                item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester II")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(semesterI))
                                item.SubItems.Add(format_currency(target6bln))
                                ' Bonus rule: all months hit when non-cumulative, or semester net
                                ' above summed target when cumulative.
                                If DR2.GetString("value_cummulative") = "0" Then
                                    If isi1 = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    End If
                                Else
                                    If semesterI > target6bln Then
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        isi1 = False
                                    End If
                                End If
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)


                            End If

                            ' Semester II bonus parsed from cell 8 of its totals row, as for
                            ' semester I.
                            targetInterval22 = Replace(Split(ListView1.Items.Item(np).SubItems(8).Text, " : ")(1), ".", "")

                        End While

                        ' conn, the scheme reader and conn2 are closed once the team's scheme rows
                        ' are done.
                        conn.Close()
                        DR2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                        ' Merges both semester bonuses into ListView2 cells 6 and 7 under flag 5.
                        ' In update mode, each row whose text is the team code is changed.
                        If ListView2.Items.Count <> 0 Then

                            ' Flag 5: this section owns the summary, so the team gets a new row.
                            If cekWhileValidasi = 5 Then

                                Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                                Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                ' The two parsed bonuses are formatted again for display.
                                Item2.SubItems.Add(format_currency(targetInterval12))
                                Item2.SubItems.Add(format_currency(targetInterval22))
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")

                            Else

                                ' Update mode: matching rows get cells 6 and 7 replaced; the other
                                ' cells are kept.
                                For iip = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(iip).Text = DR3.GetString("kode_twoinone") Then
                                        ListView2.Items.Item(iip).SubItems.Item(6).Text = format_currency(targetInterval12)
                                        ListView2.Items.Item(iip).SubItems.Item(7).Text = format_currency(targetInterval22)
                                    End If
                                Next

                            End If

                        Else

                            ' Empty summary: this section starts it and claims it with flag 5.
                            Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                            Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add(format_currency(targetInterval12))
                            Item2.SubItems.Add(format_currency(targetInterval22))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")

                            cekWhileValidasi = 5

                        End If

                    End While

                    ' All teams done: the team reader and conn3 are released.
                    DR3.Close()
                    cmd3.Dispose()
                    conn3.Close()

                Else

                    ' Single-team branch. isi1 starts True from the section's initialisation
                    ' above.
                    semesterI = 0
                    target6bln = 0
                    t1bulan = 0
                    targetInterval = 0
                    ' conn2 carries the scheme reader throughout and is closed at the end of the
                    ' branch.
                    If conn2.State = ConnectionState.Open Then Else conn2.Open()
                    str = "select * from scheme_bonus_semester_2in1 where bonus_number = @nomor "
                    Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                    cmd2.Parameters.AddWithValue("@nomor", ComboBox9.Text)
                    Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                    While DR2.Read

                        b = DR2.GetInt16("year_awal_semester1")
                        f = DR2.GetInt16("year_akhir_semester1")
                        d = bulan(DR2.GetString("bulan_awal_semester1"), "huruf")
                        g = bulan(DR2.GetString("bulan_akhir_semester1"), "huruf")

                        If conn.State = ConnectionState.Open Then Else conn.Open()
                        ' Single-month semester I.
                        If b = f And d = g Then
                            targetInterval = 0
                            Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                            Do While DR.Read
                                targetInterval = DR.GetDouble("total_cn")
                            Loop
                            DR.Close()
                            cmd.Dispose()

                            isi2 = False
                            query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                            cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            ' The month target is counted whether or not the month had sales.
                            target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                            DR = cmd.ExecuteReader
                            Do While DR.Read
                                isi2 = True
                                np += 1
                                item = ListView1.Items.Add(DR.GetString("twoinone_code"))
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Semester I")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                ' Month net: sales less that month's credit notes.
                                t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                item.SubItems.Add(format_currency(t1bulan))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))

                                ' Hit only when strictly above the month target.
                                If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                    item.SubItems.Add("Target")
                                Else
                                    item.SubItems.Add("No Target")
                                    isi1 = False
                                End If

                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                semesterI += t1bulan
                            Loop
                            DR.Close()
                            cmd.Dispose()

                            ' Month had sales: a totals row follows the month row.
                            If isi2 = True Then

                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester I")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(semesterI))
                                item.SubItems.Add(format_currency(target6bln))

                                ' value_cummulative "0" needs every month hit; otherwise the
                                ' semester net must exceed the summed target.
                                If DR2.GetString("value_cummulative") = "0" Then
                                    If isi1 = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    End If
                                Else
                                    If semesterI > target6bln Then
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        isi1 = False
                                    End If
                                End If
                            Else
                                ' No sales: a No Target month row with the negative credit-note
                                ' amount, then a totals row with 0 achievement.
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Semester I")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                item.SubItems.Add(format_currency(-targetInterval))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                item.SubItems.Add("No Target")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                isi1 = False
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester I")
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(target6bln))
                                If DR2.GetString("value_cummulative") = "0" Then
                                    If isi1 = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    End If
                                Else
                                    If semesterI > target6bln Then
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        isi1 = False
                                    End If
                                End If
                            End If
                            ' These two cells complete the totals row from either path.
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                        Else

                            isi = True
                            While isi = True
                                ' Month g is processed in the pass that clears isi, then the walk
                                ' stops.
                                If d = g Then
                                    isi = False
                                End If
                                targetInterval = 0
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                isi2 = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                ' Every walked month adds its target.
                                target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                                DR = cmd.ExecuteReader
                                Do While DR.Read
                                    isi2 = True
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    ' Month net for the walked month.
                                    t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                    item.SubItems.Add(format_currency(t1bulan))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))

                                    If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        isi1 = False
                                    End If

                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    semesterI += t1bulan
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' No sales row for the month: No Target and isi1 turns False.
                                If isi2 = False Then
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    isi1 = False
                                End If
                                ' Next month; December rolls into January and the year b rises.
                                If d = 12 Then
                                    b = b + 1
                                    d = 1
                                Else
                                    d += 1
                                End If
                            End While

                            np += 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Semester I")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(semesterI))
                            item.SubItems.Add(format_currency(target6bln))

                            ' Bonus rule applied to the whole walk.
                            If DR2.GetString("value_cummulative") = "0" Then
                                If isi1 = False Then
                                    item.SubItems.Add("Bonus : 0")
                                Else
                                    item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                End If
                            Else
                                If semesterI > target6bln Then
                                    item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                    isi1 = False
                                End If
                            End If

                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)


                        End If
                        targetInterval12 = Replace(Split(ListView1.Items.Item(np).SubItems(8).Text, " : ")(1), ".", "")

                        ' Semester II bounds from the same scheme row.
                        b = DR2.GetInt16("year_awal_semester2")
                        f = DR2.GetInt16("year_akhir_semester2")
                        d = bulan(DR2.GetString("bulan_awal_semester2"), "huruf")
                        g = bulan(DR2.GetString("bulan_akhir_semester2"), "huruf")

                        ' Fresh sums and isi1 True for semester II.
                        semesterI = 0
                        target6bln = 0
                        isi1 = True

                        ' Single-month semester II.
                        If b = f And d = g Then
                            targetInterval = 0
                            Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                            Do While DR.Read
                                targetInterval = DR.GetDouble("total_cn")
                            Loop
                            DR.Close()
                            cmd.Dispose()

                            isi2 = False
                            query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                            cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            ' The month target is added regardless of sales.
                            target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                            DR = cmd.ExecuteReader()
                            Do While DR.Read
                                isi2 = True
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Semester II")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                item.SubItems.Add(format_currency(t1bulan))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                ' Strictly above target hits.
                                If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                    item.SubItems.Add("Target")
                                Else
                                    item.SubItems.Add("No Target")
                                    isi1 = False
                                End If
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                semesterI += t1bulan
                            Loop
                            DR.Close()
                            cmd.Dispose()

                            ' Month had sales: totals row follows.
                            If isi2 = True Then
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester II")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(semesterI))
                                item.SubItems.Add(format_currency(target6bln))

                                If DR2.GetString("value_cummulative") = "0" Then
                                    If isi1 = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    End If
                                Else
                                    If semesterI > target6bln Then
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        isi1 = False
                                    End If
                                End If

                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)
                            Else
                                ' No sales: No Target row, then totals row with 0 achievement.
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Semester II")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                item.SubItems.Add(format_currency(-targetInterval))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                item.SubItems.Add("No Target")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                isi1 = False
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Semester II")
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(target6bln))
                                If DR2.GetString("value_cummulative") = "0" Then
                                    If isi1 = False Then
                                        item.SubItems.Add("Bonus : 0")
                                    Else
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    End If
                                Else
                                    If semesterI > target6bln Then
                                        item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                        isi1 = False
                                    End If
                                End If
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                            End If
                        Else

                            ' Multi-month semester II walk.
                            isi = True
                            While isi = True
                                If d = g Then
                                    isi = False
                                End If
                                targetInterval = 0
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                isi2 = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                ' Every walked month adds its target.
                                target6bln = target6bln + DR2.GetDouble("target_per_bulan")
                                DR = cmd.ExecuteReader
                                Do While DR.Read
                                    isi2 = True
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    t1bulan = DR.GetDouble("total_penjualan") - targetInterval
                                    item.SubItems.Add(format_currency(t1bulan))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                    If t1bulan > DR2.GetDouble("target_per_bulan") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        isi1 = False
                                    End If
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    semesterI += t1bulan
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' No sales row for the month: No Target.
                                If isi2 = False Then
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Semester II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan")))
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    isi1 = False
                                End If

                                ' Month step with year rollover after December.
                                If d = 12 Then
                                    b = b + 1
                                    d = 1
                                Else
                                    d += 1
                                End If
                            End While

                            ' Semester II totals row.
                            np += 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Semester II")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(semesterI))
                            item.SubItems.Add(format_currency(target6bln))
                            If DR2.GetString("value_cummulative") = "0" Then
                                If isi1 = False Then
                                    item.SubItems.Add("Bonus : 0")
                                Else
                                    item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                End If
                            Else
                                If semesterI > target6bln Then
                                    item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("bonus")))
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                    isi1 = False
                                End If
                            End If
                            item.SubItems.Add("")
                            item.SubItems.Add("")

                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)
                        End If

                        ' Semester II bonus parsed from cell 8 of that totals row.
                        targetInterval22 = Replace(Split(ListView1.Items.Item(np).SubItems(8).Text, " : ")(1), ".", "")

                    End While

                    ' Merges the two semester bonuses into ListView2 cells 6 and 7 under flag 5.
                    If ListView2.Items.Count <> 0 Then

                        If cekWhileValidasi = 5 Then

                            Item2 = ListView2.Items.Add(ComboBox1.Text)
                            Item2.SubItems.Add(Label2.Text)
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add(format_currency(targetInterval12))
                            Item2.SubItems.Add(format_currency(targetInterval22))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")

                        Else

                            ' Update mode: rows whose text equals the team code get cells 6 and 7
                            ' replaced.
                            For iip = 0 To ListView2.Items.Count - 1
                                If ListView2.Items.Item(iip).Text = ComboBox1.Text Then
                                    ListView2.Items.Item(iip).SubItems.Item(6).Text = format_currency(targetInterval12)
                                    ListView2.Items.Item(iip).SubItems.Item(7).Text = format_currency(targetInterval22)
                                End If
                            Next

                        End If

                    Else

                        ' Empty summary: this section adds the team's row and claims it with flag
                        ' 5.
                        Item2 = ListView2.Items.Add(ComboBox1.Text)
                        Item2.SubItems.Add(Label2.Text)
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add(format_currency(targetInterval12))
                        Item2.SubItems.Add(format_currency(targetInterval22))
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")

                        cekWhileValidasi = 5

                    End If

                    ' conn, then the scheme reader and conn2, are released.
                    conn.Close()

                    DR2.Close()
                    cmd2.Dispose()
                    conn2.Close()


                End If
                ' Blank separator row; np ends at the next section's title index.
                np += 1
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
                np += 1

            End If
        End If

        ' Yearly bonus section: two month intervals per scheme row of ComboBox10, one row per
        ' month with achievement, target, percentage and status. A 6-month and a 12-month totals
        ' row follow, whose bonus texts feed ListView2 cell 8.
        If CheckBox6.Checked = True Then
            If ComboBox1.Text <> "" Then

                Dim target12 As Double

                Dim target_12bln, target_6bln, target6bln, target12bln, targetInterval12, targetInterval14, targetInterval22, targetInterval24, kumulasi, kumulasi2, target, target2 As Double
                ' j is the row index just before the team's month rows and jAkhir the last month
                ' row. k and kmpl index windows of those rows.
                Dim b, d, f, g, k, kmpl, j, jAkhir As Integer
                ' target6b marks all months hit, and in the window scan whether the current window
                ' has no miss. target6bln1 keeps the month walk going.
                Dim isi, target6b, target6bln1 As Boolean

                target12 = 0
                target6b = True
                target6bln1 = True
                target12bln = 0
                target6bln = 0
                target_6bln = 0
                target_12bln = 0
                targetInterval12 = 0
                targetInterval14 = 0
                isi = False

                ' Title row; the months come from the scheme rows.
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
                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)
                ' Header: interval in cell 3, month 4, year 5, achievement 6, target 7, percentage
                ' 8, status 9. The window scans read cells 6, 7 and 9 back.
                item = ListView1.Items.Add("2 In 1 Code")
                item.SubItems.Add("2 In 1 Name")
                item.SubItems.Add("")
                item.SubItems.Add("Interval")
                item.SubItems.Add("Month")
                item.SubItems.Add("Year")
                item.SubItems.Add("Achievement")
                item.SubItems.Add("Target")
                item.SubItems.Add("Persen(%)")
                item.SubItems.Add("Status")
                item.SubItems.Add("")
                np += 1
                With ListView1.Items.Item(np)
                    .BackColor = Color.BlueViolet
                    .ForeColor = Color.White
                    .Font = New Font(ListView1.Font, FontStyle.Bold)
                End With

                If ComboBox1.Text = "all" Then
                    If conn3.State = ConnectionState.Open Then Else conn3.Open()
                    Dim query3 As String = "select * from sales_twoinone order by kode_twoinone"
                    Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(query3, conn3)
                    Dim DR3 As MySql.Data.MySqlClient.MySqlDataReader = cmd3.ExecuteReader

                    ' One pass per team over the scheme rows of ComboBox10.
                    While DR3.Read

                        ' Per-team reset of the year sums.
                        target6bln = 0
                        target12bln = 0

                        If conn2.State = ConnectionState.Open Then Else conn2.Open()

                        ' j records the last row before this team's month rows; rows j + 1 to
                        ' jAkhir are read by index below.
                        j = np

                        ' Scheme rows read on conn2 for the whole team pass.
                        str = "select * from scheme_bonus_year_2in1 where bonus_number = @nomor "
                        Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                        cmd2.Parameters.AddWithValue("@nomor", ComboBox10.Text)
                        Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                        While DR2.Read
                            ' Each scheme row starts its year sums from zero.
                            target6bln = 0
                            target12bln = 0
                            b = DR2.GetInt16("year_awal_interval1")
                            f = DR2.GetInt16("year_akhir_interval1")
                            d = bulan(DR2.GetString("bulan_awal_interval1"), "huruf")
                            g = bulan(DR2.GetString("bulan_akhir_interval1"), "huruf")

                            If conn.State = ConnectionState.Open Then Else conn.Open()

                            ' Single-month interval I.
                            If b = f And d = g Then
                                targetInterval12 = 0
                                ' Team credit-note total of the month, status '1' only.
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval12 = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()
                                isi = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                ' target12bln sums the monthly targets of every listed month of
                                ' both intervals, whether or not the month had sales.
                                target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval1")
                                DR = cmd.ExecuteReader
                                Do While DR.Read()
                                    isi = True
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    ' Month net: sales less that month's credit notes.
                                    targetInterval14 = DR.GetDouble("total_penjualan") - targetInterval12
                                    item.SubItems.Add(format_currency(targetInterval14))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                    ' Percentage of target with two decimals: 11,000,000 against
                                    ' 10,000,000 gives 110.00.
                                    item.SubItems.Add(FormatNumber(targetInterval14 / DR2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                    ' Strictly above target counts as Target; otherwise the month
                                    ' is No Target.
                                    If targetInterval14 > DR2.GetDouble("target_per_bulan_interval1") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        target6b = False
                                    End If
                                    item.SubItems.Add("")
                                    ' target6bln sums the nets of months with sales across both
                                    ' intervals; months without sales add nothing.
                                    target6bln += targetInterval14
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' No sales: a No Target row showing the credit notes as a negative
                                ' amount and 0 percent.
                                If isi = False Then

                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval12))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    target6b = False

                                    If d = 12 Then
                                        b = b + 1
                                        d = 1
                                    Else
                                        d += 1
                                    End If

                                End If

                            Else
                                target6bln1 = True
                                While target6bln1 = True
                                    ' Month g is processed in the pass that clears the flag, then
                                    ' the walk stops.
                                    If d = g Then
                                        target6bln1 = False
                                    End If

                                    targetInterval12 = 0
                                    Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                    Do While DR.Read
                                        targetInterval12 = DR.GetDouble("total_cn")
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()
                                    isi = False
                                    query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    ' Every walked month adds its target.
                                    target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval1")
                                    DR = cmd.ExecuteReader
                                    Do While DR.Read()
                                        isi = True
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        ' Month net for the walked month.
                                        targetInterval14 = DR.GetDouble("total_penjualan") - targetInterval12
                                        item.SubItems.Add(format_currency(targetInterval14))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add(FormatNumber(targetInterval14 / DR2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                        If targetInterval14 > DR2.GetDouble("target_per_bulan_interval1") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            target6b = False
                                        End If
                                        item.SubItems.Add("")
                                        target6bln += targetInterval14
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()

                                    ' No sales row for the month: No Target row with 0 percent.
                                    If isi = False Then

                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        item.SubItems.Add(format_currency(-targetInterval12))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        item.SubItems.Add("")
                                        target6b = False

                                    End If

                                    ' Next month; December rolls into January and the year b
                                    ' rises.
                                    If d = 12 Then
                                        b = b + 1
                                        d = 1
                                    Else
                                        d += 1
                                    End If

                                End While

                            End If
                            ' Interval II bounds from the same scheme row.
                            b = DR2.GetInt16("year_awal_interval2")
                            f = DR2.GetInt16("year_akhir_interval2")
                            d = bulan(DR2.GetString("bulan_awal_interval2"), "huruf")
                            g = bulan(DR2.GetString("bulan_akhir_interval2"), "huruf")

                            ' Single-month interval II.
                            If b = f And d = g Then
                                targetInterval22 = 0
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval22 = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()
                                isi = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                ' The interval II target is added to the same year target sum.
                                target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval2")
                                DR = cmd.ExecuteReader
                                Do While DR.Read()
                                    isi = True
                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    ' Month net for interval II.
                                    targetInterval24 = DR.GetDouble("total_penjualan") - targetInterval22
                                    item.SubItems.Add(format_currency(targetInterval24))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add(FormatNumber(targetInterval24 / DR2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                    If targetInterval24 > DR2.GetDouble("target_per_bulan_interval2") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        target6b = False
                                    End If
                                    item.SubItems.Add("")
                                    ' Interval II nets join the same achievement sum, so the
                                    ' 12-month row covers both intervals.
                                    target6bln += targetInterval24
                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' No sales: No Target row with the negative credit-note amount.
                                If isi = False Then

                                    np += 1
                                    item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                    item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval22))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    target6b = False

                                End If
                            Else
                                ' Multi-month interval II walk.
                                target6bln1 = True
                                While target6bln1 = True
                                    If d = g Then
                                        target6bln1 = False
                                    End If
                                    targetInterval22 = 0
                                    Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                    Do While DR.Read
                                        targetInterval22 = DR.GetDouble("total_cn")
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()
                                    isi = False
                                    query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                    cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                    cmd.Parameters.AddWithValue("@bulan", d)
                                    cmd.Parameters.AddWithValue("@tahun", b)
                                    cmd.Parameters.AddWithValue("@kode", DR3.GetString("kode_twoinone"))
                                    ' Every walked month adds its interval II target.
                                    target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval2")
                                    DR = cmd.ExecuteReader
                                    Do While DR.Read()
                                        isi = True
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        targetInterval24 = DR.GetDouble("total_penjualan") - targetInterval22
                                        item.SubItems.Add(format_currency(targetInterval24))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add(FormatNumber(targetInterval24 / DR2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                        If targetInterval24 > DR2.GetDouble("target_per_bulan_interval2") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            target6b = False
                                        End If
                                        item.SubItems.Add("")
                                        target6bln += targetInterval24
                                    Loop
                                    DR.Close()
                                    cmd.Dispose()
                                    ' No sales row for the month: No Target.
                                    If isi = False Then
                                        np += 1
                                        item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                        item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                        item.SubItems.Add("")
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(d, "angka"))
                                        item.SubItems.Add(b)
                                        item.SubItems.Add(format_currency(-targetInterval22))
                                        item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        item.SubItems.Add("")
                                        target6b = False
                                    End If

                                    ' Month step with year rollover.
                                    If d = 12 Then
                                        b = b + 1
                                        d = 1
                                    Else
                                        d += 1
                                    End If
                                End While
                            End If

                            ' jAkhir is the last month row of the team; rows j + 1 to jAkhir are
                            ' its month rows.
                            jAkhir = np
                            ' No month row was added: both totals rows show 0 and both parsed
                            ' bonuses are zeroed.
                            If j = jAkhir Then

                                np += 1
                                item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [6 bulan]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                                np += 1
                                ' The 12-month zero row has an empty first cell.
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
                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                                target_6bln = 0
                                target_12bln = 0

                            Else

                                ' 6-month totals row; cells 5 to 8 are blank and the bonus text
                                ' lands in cell 9.
                                np += 1
                                item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [6 Month]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                ' In non-cumulative 6-month mode, windows of rows starting after j
                                ' are scanned. A row whose cell 9 reads "No Target" drops the
                                ' window and clears target6b. Surviving windows sum cells 6 and 7
                                ' into target and target2.
                                If DR2.GetString("masa_6bulan_value_cummulative") = "0" Then

                                    target6b = True
                                    kumulasi = 0
                                    target = 0
                                    kumulasi2 = 0
                                    target2 = 0
                                    ' Window length is Int((n − 1) / 2) + 1 rows, where n = jAkhir
                                    ' − j, and k takes every start that keeps the window inside
                                    ' the team's rows. Example: j = 1 and 12 month rows at 2 to 13
                                    ' give Int(11 / 2) = 5: windows of 6 rows starting at 2
                                    ' through 8.
                                    For k = j + 1 To jAkhir - Int((jAkhir - (j + 1)) / 2)
                                        ' The scan ends early only when k equals jAkhir + Int(j /
                                        ' 2).
                                        If k - jAkhir - Int(j / 2) <> 0 Then
                                            target6b = True
                                            For kmpl = k To (k + Int((jAkhir - (j + 1)) / 2))
                                                If ListView1.Items.Item(kmpl).SubItems(9).Text = "No Target" Then
                                                    target6b = False
                                                    Exit For
                                                Else
                                                    ' Cells 6 and 7 are parsed from their display text
                                                    ' by removing dots: "1.200.000" gives 1200000.
                                                    target += Int(Replace(ListView1.Items.Item(kmpl).SubItems(6).Text, ".", ""))
                                                    target2 += Int(Replace(ListView1.Items.Item(kmpl).SubItems(7).Text, ".", ""))
                                                End If
                                            Next
                                            If target6b = False Then
                                                target = 0
                                                target2 = 0
                                            Else
                                                ' The first surviving window with a positive
                                                ' achievement sum is kept; later windows replace it
                                                ' only with a higher achievement-to-target ratio.
                                                ' Example: 7,000 over 6,000 (1.17) is replaced by
                                                ' 6,600 over 5,000 (1.32).
                                                If kumulasi2 = 0 Then
                                                    If target > kumulasi Then
                                                        kumulasi = target
                                                        kumulasi2 = target2
                                                    End If
                                                ElseIf target / target2 > kumulasi / kumulasi2 Then
                                                    kumulasi = target
                                                    kumulasi2 = target2
                                                End If
                                                target = 0
                                                target2 = 0
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    ' Tier from the best window's ratio: 100% up to 150% pays
                                    ' masa_6bulan_100_bonus, 150% up to 200%
                                    ' masa_6bulan_150_bonus, 200% and up masa_6bulan_200_bonus.
                                    ' Example: 7,500 over 6,000 is 125%, the 100 tier. No
                                    ' surviving window gives Bonus : 0.
                                    If kumulasi <> 0 Then
                                        If kumulasi2 = 0 Then
                                            If kumulasi * 100 >= 100 And kumulasi * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf kumulasi * 100 * 100 >= 150 And kumulasi * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf kumulasi >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        Else
                                            If kumulasi / kumulasi2 * 100 >= 100 And kumulasi / kumulasi2 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf kumulasi / kumulasi2 * 100 >= 150 And kumulasi / kumulasi2 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf kumulasi / kumulasi2 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")
                                Else

                                    ' Cumulative 6-month mode: every window is summed whatever its
                                    ' month statuses, and the best is chosen by the same ratio
                                    ' rule.
                                    kumulasi = 0
                                    target = 0
                                    kumulasi2 = 0
                                    target2 = 0

                                    For k = j + 1 To jAkhir - Int((jAkhir - (j + 1)) / 2)
                                        For kmpl = k To (k + Int((jAkhir - (j + 1)) / 2))
                                            target += Int(Replace(ListView1.Items.Item(kmpl).SubItems(6).Text, ".", ""))
                                            target2 += Int(Replace(ListView1.Items.Item(kmpl).SubItems(7).Text, ".", ""))
                                        Next
                                        If kumulasi2 = 0 Then
                                            If target > kumulasi Then
                                                kumulasi = target
                                                kumulasi2 = target2
                                            End If
                                        ElseIf target / target2 > kumulasi / kumulasi2 Then
                                            kumulasi = target
                                            kumulasi2 = target2
                                        End If
                                        target = 0
                                        target2 = 0
                                    Next
                                    ' A bonus needs the best window's achievement to exceed its
                                    ' target; the tier then follows the same percentage bounds.
                                    If kumulasi > kumulasi2 Then
                                        If kumulasi2 = 0 Then
                                            If kumulasi * 100 >= 100 And kumulasi * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf kumulasi * 100 * 100 >= 150 And kumulasi * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf kumulasi >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        Else
                                            If kumulasi / kumulasi2 * 100 >= 100 And kumulasi / kumulasi2 * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf kumulasi / kumulasi2 * 100 >= 150 And kumulasi / kumulasi2 * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf kumulasi / kumulasi2 * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")
                                End If
                                ' Bonus parsed back from cell 9 of the 6-month totals row; np must
                                ' still be that row.
                                target_6bln = Replace(Split(ListView1.Items.Item(np).SubItems(9).Text, " : ")(1), ".", "")
                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                                ' 12-month totals row: achievement sum of both intervals in cell
                                ' 6, target sum in cell 7, percentage in cell 8.
                                np += 1
                                item = ListView1.Items.Add(DR3.GetString("kode_twoinone"))
                                item.SubItems.Add(DR3.GetString("nama_twoinone"))
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [12 Month]")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(target6bln))
                                item.SubItems.Add(format_currency(target12bln))
                                ' Example: 130,000,000 over 120,000,000 shows 108.33.
                                item.SubItems.Add(FormatNumber(target6bln / target12bln * 100, 2))
                                ' In non-cumulative 12-month mode, none of rows j + 1 to jAkhir
                                ' may read "No Target" in cell 9 before a tier is chosen.
                                If DR2.GetString("masa_12bulan_value_cummulative") = "0" Then
                                    target6b = True
                                    For k = j + 1 To jAkhir
                                        If ListView1.Items.Item(k).SubItems(9).Text = "No Target" Then
                                            target6b = False
                                            Exit For
                                        End If
                                    Next
                                    ' All months hit: the tier follows target6bln / target12bln,
                                    ' with the same 100, 150 and 200 percent bounds, paid from the
                                    ' masa_12bulan columns.
                                    If target6b = True Then
                                        If target12bln = 0 Then
                                            If target6bln * 100 >= 100 And target6bln * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_100_bonus")))
                                            ElseIf target6bln * 100 >= 150 And target6bln * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_150_bonus")))
                                            ElseIf target6bln * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_200_bonus")))
                                            End If
                                        Else
                                            If target6bln / target12bln * 100 >= 100 And target6bln / target12bln * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_100_bonus")))
                                            ElseIf target6bln / target12bln * 100 >= 150 And target6bln / target12bln * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_150_bonus")))
                                            ElseIf target6bln / target12bln * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")
                                Else
                                    ' Cumulative 12-month mode: a bonus needs the year's
                                    ' achievement above the year's target; statuses are not
                                    ' checked. When target12bln is 0, the masa_6bulan columns are
                                    ' used.
                                    If target6bln > target12bln Then
                                        If target12bln = 0 Then
                                            If target6bln * 100 >= 100 And target6bln * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                            ElseIf target6bln * 100 * 100 >= 150 And target6bln * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                            ElseIf target6bln >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                            End If
                                        Else
                                            If target6bln / target12bln * 100 >= 100 And target6bln / target12bln * 100 < 150 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_100_bonus")))
                                            ElseIf target6bln / target12bln * 100 >= 150 And target6bln / target12bln * 100 < 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_150_bonus")))
                                            ElseIf target6bln / target12bln * 100 >= 200 Then
                                                item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_200_bonus")))
                                            End If
                                        End If
                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If
                                    item.SubItems.Add("")
                                End If
                                ' 12-month bonus parsed from cell 9 of this totals row.
                                target_12bln = Replace(Split(ListView1.Items.Item(np).SubItems(9).Text, " : ")(1), ".", "")
                                ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                            End If

                        End While
                        ' Merges the larger of the 6-month and 12-month bonuses into ListView2
                        ' cell 8 under flag 6. Example: 2,000,000 and 5,000,000 put 5,000,000
                        ' there.
                        If ListView2.Items.Count <> 0 Then

                            If cekWhileValidasi = 6 Then

                                Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                                Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                Item2.SubItems.Add("")
                                ' The larger parsed bonus is written; when they are equal the
                                ' 12-month value is used.
                                If target_6bln > target_12bln Then
                                    Item2.SubItems.Add(format_currency(target_6bln))
                                Else
                                    Item2.SubItems.Add(format_currency(target_12bln))
                                End If
                                Item2.SubItems.Add("")

                            Else

                                ' Update mode: rows whose text is the team code get cell 8
                                ' replaced.
                                For iip = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items.Item(iip).Text = DR3.GetString("kode_twoinone") Then
                                        If target_6bln > target_12bln Then
                                            ListView2.Items.Item(iip).SubItems.Item(8).Text = format_currency(target_6bln)
                                        Else
                                            ListView2.Items.Item(iip).SubItems.Item(8).Text = format_currency(target_12bln)
                                        End If
                                    End If
                                Next

                            End If

                        Else

                            ' Empty summary: this section adds the team's row and claims it with
                            ' flag 6.
                            Item2 = ListView2.Items.Add(DR3.GetString("kode_twoinone"))
                            Item2.SubItems.Add(DR3.GetString("nama_twoinone"))
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            If target_6bln > target_12bln Then
                                Item2.SubItems.Add(format_currency(target_6bln))
                            Else
                                Item2.SubItems.Add(format_currency(target_12bln))
                            End If
                            Item2.SubItems.Add("")

                            cekWhileValidasi = 6

                        End If

                        ' conn, the scheme reader and conn2 are closed per team; conn2 reopens for
                        ' the next team.
                        conn.Close()

                        DR2.Close()
                        cmd2.Dispose()
                        conn2.Close()

                    End While

                    ' All teams done: the team reader and conn3 are released.
                    DR3.Close()
                    cmd3.Dispose()
                    conn3.Close()

                Else

                    ' Single-team branch, with ComboBox1.Text as code and Label2.Text as name.
                    target6bln = 0
                    target12bln = 0

                    If conn2.State = ConnectionState.Open Then Else conn2.Open()

                    ' j marks the last row before the team's month rows.
                    j = np

                    str = "select * from scheme_bonus_year_2in1 where bonus_number = @nomor "
                    Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(str, conn2)
                    cmd2.Parameters.AddWithValue("@nomor", ComboBox10.Text)
                    Dim DR2 As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
                    ' Each scheme row produces both intervals and both totals rows.
                    While DR2.Read
                        target6bln = 0
                        target12bln = 0
                        b = DR2.GetInt16("year_awal_interval1")
                        f = DR2.GetInt16("year_akhir_interval1")
                        d = bulan(DR2.GetString("bulan_awal_interval1"), "huruf")
                        g = bulan(DR2.GetString("bulan_akhir_interval1"), "huruf")

                        If conn.State = ConnectionState.Open Then Else conn.Open()

                        ' Single-month interval I.
                        If b = f And d = g Then
                            targetInterval12 = 0
                            Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                            Do While DR.Read
                                targetInterval12 = DR.GetDouble("total_cn")
                            Loop
                            DR.Close()
                            cmd.Dispose()
                            isi = False
                            query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                            cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            ' Month target added whether or not there were sales.
                            target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval1")
                            DR = cmd.ExecuteReader
                            Do While DR.Read()
                                isi = True
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Interval I")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                ' Month net: sales less credit notes.
                                targetInterval14 = DR.GetDouble("total_penjualan") - targetInterval12
                                item.SubItems.Add(format_currency(targetInterval14))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                ' Percentage of the month target, two decimals.
                                item.SubItems.Add(FormatNumber(targetInterval14 / DR2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                If targetInterval14 > DR2.GetDouble("target_per_bulan_interval1") Then
                                    item.SubItems.Add("Target")
                                Else
                                    item.SubItems.Add("No Target")
                                    target6b = False
                                End If

                                item.SubItems.Add("")
                                target6bln += targetInterval14

                            Loop
                            DR.Close()
                            cmd.Dispose()

                            ' No sales: No Target row with the negative credit-note amount and 0
                            ' percent.
                            If isi = False Then

                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Interval I")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                item.SubItems.Add(format_currency(-targetInterval12))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                item.SubItems.Add("")
                                target6b = False

                                If d = 12 Then
                                    b = b + 1
                                    d = 1
                                Else
                                    d += 1
                                End If

                            End If

                        Else
                            target6bln1 = True
                            While target6bln1 = True
                                If d = g Then
                                    target6bln1 = False
                                End If

                                targetInterval12 = 0
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval12 = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()
                                isi = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                ' Every walked month adds its target.
                                target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval1")
                                DR = cmd.ExecuteReader
                                Do While DR.Read()
                                    isi = True
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    targetInterval14 = DR.GetDouble("total_penjualan") - targetInterval12
                                    item.SubItems.Add(format_currency(targetInterval14))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add(FormatNumber(targetInterval14 / DR2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                    If targetInterval14 > DR2.GetDouble("target_per_bulan_interval1") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        target6b = False
                                    End If
                                    item.SubItems.Add("")
                                    target6bln += targetInterval14

                                Loop
                                DR.Close()
                                cmd.Dispose()

                                ' No sales row for the month: No Target.
                                If isi = False Then

                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval12))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    target6b = False

                                End If
                                ' Month step; December rolls over and b rises.
                                If d = 12 Then
                                    b = b + 1
                                    d = 1
                                Else
                                    d += 1
                                End If

                            End While

                        End If
                        ' Interval II bounds from the same scheme row.
                        b = DR2.GetInt16("year_awal_interval2")
                        f = DR2.GetInt16("year_akhir_interval2")
                        d = bulan(DR2.GetString("bulan_awal_interval2"), "huruf")
                        g = bulan(DR2.GetString("bulan_akhir_interval2"), "huruf")

                        ' Single-month interval II.
                        If b = f And d = g Then
                            targetInterval22 = 0
                            Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                            Do While DR.Read
                                targetInterval22 = DR.GetDouble("total_cn")
                            Loop
                            DR.Close()
                            cmd.Dispose()
                            isi = False
                            query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                            cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                            cmd.Parameters.AddWithValue("@bulan", d)
                            cmd.Parameters.AddWithValue("@tahun", b)
                            cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                            ' Interval II target added to the year target sum.
                            target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval2")
                            DR = cmd.ExecuteReader
                            Do While DR.Read()
                                isi = True
                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Interval II")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                ' Month net for interval II.
                                targetInterval24 = DR.GetDouble("total_penjualan") - targetInterval22
                                item.SubItems.Add(format_currency(targetInterval24))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                item.SubItems.Add(FormatNumber(targetInterval24 / DR2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                If targetInterval24 > DR2.GetDouble("target_per_bulan_interval2") Then
                                    item.SubItems.Add("Target")
                                Else
                                    item.SubItems.Add("No Target")
                                    target6b = False
                                End If
                                item.SubItems.Add("")
                                target6bln += targetInterval24
                            Loop
                            DR.Close()
                            cmd.Dispose()

                            ' No sales: No Target row.
                            If isi = False Then

                                np += 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Interval II")
                                item.SubItems.Add(bulan(d, "angka"))
                                item.SubItems.Add(b)
                                item.SubItems.Add(format_currency(-targetInterval22))
                                item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                item.SubItems.Add("")
                                target6b = False

                            End If
                        Else
                            ' Multi-month interval II walk.
                            target6bln1 = True
                            While target6bln1 = True
                                If d = g Then
                                    target6bln1 = False
                                End If
                                targetInterval22 = 0
                                Dim query As String = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.twoinone_code = @kode and month(a.credit_note_date) = @bulan and year(a.credit_note_date) = @tahun and a.status = '1' group by a.twoinone_code "
                                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                Dim DR As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader
                                Do While DR.Read
                                    targetInterval22 = DR.GetDouble("total_cn")
                                Loop
                                DR.Close()
                                cmd.Dispose()
                                isi = False
                                query = "select twoinone_code, sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and month(a.deli_date) = @bulan and year(a.deli_date) = @tahun and twoinone_code = @kode group by twoinone_code "
                                cmd = New MySql.Data.MySqlClient.MySqlCommand(query, conn)
                                cmd.Parameters.AddWithValue("@bulan", d)
                                cmd.Parameters.AddWithValue("@tahun", b)
                                cmd.Parameters.AddWithValue("@kode", ComboBox1.Text)
                                ' Every walked month adds its interval II target.
                                target12bln = target12bln + DR2.GetDouble("target_per_bulan_interval2")
                                DR = cmd.ExecuteReader
                                Do While DR.Read()
                                    isi = True
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    targetInterval24 = DR.GetDouble("total_penjualan") - targetInterval22
                                    item.SubItems.Add(format_currency(targetInterval24))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add(FormatNumber(targetInterval24 / DR2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                    If targetInterval24 > DR2.GetDouble("target_per_bulan_interval2") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        target6b = False
                                    End If
                                    item.SubItems.Add("")
                                    target6bln += targetInterval24
                                Loop
                                DR.Close()
                                cmd.Dispose()
                                ' No sales row for the month: No Target.
                                If isi = False Then
                                    np += 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(d, "angka"))
                                    item.SubItems.Add(b)
                                    item.SubItems.Add(format_currency(-targetInterval22))
                                    item.SubItems.Add(format_currency(DR2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    item.SubItems.Add("")
                                    target6b = False
                                End If

                                ' Month step with year rollover.
                                If d = 12 Then
                                    b = b + 1
                                    d = 1
                                Else
                                    d += 1
                                End If
                            End While

                        End If

                        ' jAkhir is the team's last month row; the window scans read rows j + 1 to
                        ' jAkhir.
                        jAkhir = np
                        ' No month row was added: zero totals rows and zero parsed bonuses.
                        If j = jAkhir Then

                            np += 1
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
                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)
                            np += 1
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
                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                            target_6bln = 0
                            target_12bln = 0

                        Else

                            ' 6-month totals row; the bonus text goes to cell 9.
                            np += 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [6 Month]")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            ' Non-cumulative: windows containing any No Target month are dropped,
                            ' and the survivors are compared by ratio.
                            If DR2.GetString("masa_6bulan_value_cummulative") = "0" Then

                                target6b = True
                                kumulasi = 0
                                target = 0
                                kumulasi2 = 0
                                target2 = 0
                                ' Same window layout as the all-teams branch: about half the month
                                ' rows per window, sliding one row at a time.
                                For k = j + 1 To jAkhir - Int((jAkhir - (j + 1)) / 2)
                                    If k - jAkhir - Int(j / 2) <> 0 Then
                                        target6b = True
                                        For kmpl = k To (k + Int((jAkhir - (j + 1)) / 2))
                                            If ListView1.Items.Item(kmpl).SubItems(9).Text = "No Target" Then
                                                target6b = False
                                                Exit For
                                            Else
                                                ' Achievement and target cells parsed by removing
                                                ' dots before Int.
                                                target += Int(Replace(ListView1.Items.Item(kmpl).SubItems(6).Text, ".", ""))
                                                target2 += Int(Replace(ListView1.Items.Item(kmpl).SubItems(7).Text, ".", ""))
                                            End If
                                        Next
                                        If target6b = False Then
                                            target = 0
                                            target2 = 0
                                        Else
                                            ' First surviving positive window kept; later ones
                                            ' replace it only with a higher ratio.
                                            If kumulasi2 = 0 Then
                                                If target > kumulasi Then
                                                    kumulasi = target
                                                    kumulasi2 = target2
                                                End If
                                            ElseIf target / target2 > kumulasi / kumulasi2 Then
                                                kumulasi = target
                                                kumulasi2 = target2
                                            End If
                                            target = 0
                                            target2 = 0
                                        End If
                                    Else
                                        Exit For
                                    End If
                                Next
                                ' Tier bounds 100, 150 and 200 percent on the best window's ratio.
                                If kumulasi <> 0 Then
                                    If kumulasi2 = 0 Then
                                        If kumulasi * 100 >= 100 And kumulasi * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf kumulasi * 100 * 100 >= 150 And kumulasi * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf kumulasi >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    Else
                                        If kumulasi / kumulasi2 * 100 >= 100 And kumulasi / kumulasi2 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf kumulasi / kumulasi2 * 100 >= 150 And kumulasi / kumulasi2 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf kumulasi / kumulasi2 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")
                            Else

                                ' Cumulative: every window counts whatever its statuses.
                                kumulasi = 0
                                target = 0
                                kumulasi2 = 0
                                target2 = 0

                                For k = j + 1 To jAkhir - Int((jAkhir - (j + 1)) / 2)
                                    For kmpl = k To (k + Int((jAkhir - (j + 1)) / 2))
                                        target += Int(Replace(ListView1.Items.Item(kmpl).SubItems(6).Text, ".", ""))
                                        target2 += Int(Replace(ListView1.Items.Item(kmpl).SubItems(7).Text, ".", ""))
                                    Next
                                    If kumulasi2 = 0 Then
                                        If target > kumulasi Then
                                            kumulasi = target
                                            kumulasi2 = target2
                                        End If
                                    ElseIf target / target2 > kumulasi / kumulasi2 Then
                                        kumulasi = target
                                        kumulasi2 = target2
                                    End If
                                    target = 0
                                    target2 = 0
                                Next
                                ' A bonus needs the best window's achievement above its target.
                                If kumulasi > kumulasi2 Then
                                    If kumulasi2 = 0 Then
                                        If kumulasi * 100 >= 100 And kumulasi * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf kumulasi * 100 * 100 >= 150 And kumulasi * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf kumulasi >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    Else
                                        If kumulasi / kumulasi2 * 100 >= 100 And kumulasi / kumulasi2 * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf kumulasi / kumulasi2 * 100 >= 150 And kumulasi / kumulasi2 * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf kumulasi / kumulasi2 * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")
                            End If
                            ' 6-month bonus parsed from cell 9 of the row at np.
                            target_6bln = Replace(Split(ListView1.Items.Item(np).SubItems(9).Text, " : ")(1), ".", "")
                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                            ' 12-month totals row with both intervals' sums.
                            np += 1
                            item = ListView1.Items.Add(ComboBox1.Text)
                            item.SubItems.Add(Label2.Text)
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                            item.SubItems.Add("Total Bonus Of Year [12 Month]")
                            item.SubItems.Add("")
                            item.SubItems.Add(format_currency(target6bln))
                            item.SubItems.Add(format_currency(target12bln))
                            ' Year percentage: achievement sum over target sum times 100.
                            item.SubItems.Add(FormatNumber(target6bln / target12bln * 100, 2))
                            If DR2.GetString("masa_12bulan_value_cummulative") = "0" Then
                                target6b = True
                                For k = j + 1 To jAkhir
                                    If ListView1.Items.Item(k).SubItems(9).Text = "No Target" Then
                                        target6b = False
                                        Exit For
                                    End If
                                Next
                                ' All months hit: tier by year ratio from the masa_12bulan
                                ' columns.
                                If target6b = True Then
                                    If target12bln = 0 Then
                                        If target6bln * 100 >= 100 And target6bln * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_100_bonus")))
                                        ElseIf target6bln * 100 >= 150 And target6bln * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_150_bonus")))
                                        ElseIf target6bln * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_200_bonus")))
                                        End If
                                    Else
                                        If target6bln / target12bln * 100 >= 100 And target6bln / target12bln * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_100_bonus")))
                                        ElseIf target6bln / target12bln * 100 >= 150 And target6bln / target12bln * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_150_bonus")))
                                        ElseIf target6bln / target12bln * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")
                            Else
                                ' Cumulative: the year's achievement must exceed the year's
                                ' target.
                                If target6bln > target12bln Then
                                    If target12bln = 0 Then
                                        If target6bln * 100 >= 100 And target6bln * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_100_bonus")))
                                        ElseIf target6bln * 100 * 100 >= 150 And target6bln * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_150_bonus")))
                                        ElseIf target6bln >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_6bulan_200_bonus")))
                                        End If
                                    Else
                                        If target6bln / target12bln * 100 >= 100 And target6bln / target12bln * 100 < 150 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_100_bonus")))
                                        ElseIf target6bln / target12bln * 100 >= 150 And target6bln / target12bln * 100 < 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_150_bonus")))
                                        ElseIf target6bln / target12bln * 100 >= 200 Then
                                            item.SubItems.Add("Bonus : " & format_currency(DR2.GetString("masa_12bulan_200_bonus")))
                                        End If
                                    End If
                                Else
                                    item.SubItems.Add("Bonus : 0")
                                End If
                                item.SubItems.Add("")
                            End If
                            ' 12-month bonus parsed from cell 9 of this row.
                            target_12bln = Replace(Split(ListView1.Items.Item(np).SubItems(9).Text, " : ")(1), ".", "")
                            ListView1.Items.Item(np).BackColor = Color.FromArgb(223, 237, 254)
                            ListView1.Items.Item(np).Font = New Font(ListView1.Font, FontStyle.Bold)

                        End If

                    End While

                    ' Merges the larger bonus into ListView2 cell 8 under flag 6.
                    If ListView2.Items.Count <> 0 Then

                        If cekWhileValidasi = 6 Then

                            Item2 = ListView2.Items.Add(ComboBox1.Text)
                            Item2.SubItems.Add(Label2.Text)
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            Item2.SubItems.Add("")
                            If target_6bln > target_12bln Then
                                Item2.SubItems.Add(format_currency(target_6bln))
                            Else
                                Item2.SubItems.Add(format_currency(target_12bln))
                            End If
                            Item2.SubItems.Add("")

                        Else

                            ' Update mode: rows matching the team code get cell 8 replaced.
                            For iip = 0 To ListView2.Items.Count - 1
                                If ListView2.Items.Item(iip).Text = ComboBox1.Text Then
                                    If target_6bln > target_12bln Then
                                        ListView2.Items.Item(iip).SubItems.Item(8).Text = format_currency(target_6bln)
                                    Else
                                        ListView2.Items.Item(iip).SubItems.Item(8).Text = format_currency(target_12bln)
                                    End If
                                End If
                            Next

                        End If

                    Else

                        ' Empty summary: this section adds the row and claims it with flag 6.
                        Item2 = ListView2.Items.Add(ComboBox1.Text)
                        Item2.SubItems.Add(Label2.Text)
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        Item2.SubItems.Add("")
                        If target_6bln > target_12bln Then
                            Item2.SubItems.Add(format_currency(target_6bln))
                        Else
                            Item2.SubItems.Add(format_currency(target_12bln))
                        End If
                        Item2.SubItems.Add("")

                        cekWhileValidasi = 6

                    End If

                    ' conn, the scheme reader and conn2 are released.
                    conn.Close()

                    DR2.Close()
                    cmd2.Dispose()
                    conn2.Close()

                End If

                ' Blank separator row closing the last section.
                np += 1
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
                np += 1
            End If
        End If

        ' Final pass over the summary: each ListView2 row gets a grand total in cell 9 of the
        ' payouts in cells 2 to 8.
        If ListView2.Items.Count <> 0 Then

            Dim iij As Integer = 0
            For iij = 0 To ListView2.Items.Count - 1

                Dim ik As Double = 0

                ' Cells that no section filled are blank; setting them to "0" lets every cell
                ' convert in the sum below.
                If ListView2.Items.Item(iij).SubItems(2).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(2).Text = "0"
                End If
                If ListView2.Items.Item(iij).SubItems(3).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(3).Text = "0"
                End If
                If ListView2.Items.Item(iij).SubItems(4).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(4).Text = "0"
                End If
                If ListView2.Items.Item(iij).SubItems(5).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(5).Text = "0"
                End If
                If ListView2.Items.Item(iij).SubItems(6).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(6).Text = "0"
                End If
                If ListView2.Items.Item(iij).SubItems(7).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(7).Text = "0"
                End If
                If ListView2.Items.Item(iij).SubItems(8).Text = "" Then
                    ListView2.Items.Item(iij).SubItems(8).Text = "0"
                End If
                ' Each cell's display text has its dots removed and is converted with Int.
                ' Example: "50.000", "14.000", "0", "1.200.000", "0", "0" and "5.000.000" sum to
                ' 6,264,000.
                ik = Int(Replace(ListView2.Items.Item(iij).SubItems(2).Text, ".", "")) + Int(Replace(ListView2.Items.Item(iij).SubItems(3).Text, ".", "")) + Int(Replace(ListView2.Items.Item(iij).SubItems(4).Text, ".", "")) + Int(Replace(ListView2.Items.Item(iij).SubItems(5).Text, ".", "")) + Int(Replace(ListView2.Items.Item(iij).SubItems(6).Text, ".", "")) + Int(Replace(ListView2.Items.Item(iij).SubItems(7).Text, ".", "")) + Int(Replace(ListView2.Items.Item(iij).SubItems(8).Text, ".", ""))
                ' The grand total goes to cell 9, the last cell of the row.
                ListView2.Items.Item(iij).SubItems(9).Text = format_currency(ik)
            Next

        End If

    End Sub

End Class
