' Builds an ASM incentive bonus report when Button1 is clicked: ListView1 gets detail rows and
' ListView2 gets one summary row per ASM code. A monthly block nets delivered sales against credit
' notes for the picked date range, compares the result with a per-TM target and takes a bonus from
' a scheme_bonus_asm tier. A yearly block walks every month of the two intervals in
' scheme_bonus_year_asm, grades the best six-month window and the whole span against a tier from
' scheme_bonus_year_asm_detail, and keeps the larger amount. The counter j tracks ListView1 row
' indices so that figures can be read back out of written rows, and kriteria records which block
' created the summary rows so the other block merges into them. Three connections (conn3 for the
' ASM list, conn for sales, conn2 for schemes) carry the nested readers, because each open
' MySqlDataReader keeps its connection busy until it is closed.
Imports MySql.Data.MySqlClient

Partial Public Class incentive_bonus_asm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the monthly block, then the yearly block, then a totalling pass over ListView2. Each
    ''' block has its own checkbox and also needs a non-empty ComboBox1, so either block can run
    ''' without the other. Every click reads all figures fresh from the database. Rows are written
    ''' as soon as they are computed, and several later steps parse numbers back out of the written
    ''' text. That makes the position of every SubItems.Add part of the calculation, not only of the
    ''' layout.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Index of the last row added to ListView1. It starts at 0 with the list empty and is
        ' moved by one around every Add. The code then uses Items(j) to colour rows and to copy a
        ' detail row's bonus into the summary. Any new ListView1.Items.Add needs a matching j
        ' increment, or later reads of Items(j) land on the wrong row.
        Dim j As Integer = 0
        ' Stays 0 until a block adds the first ListView2 row; the monthly block then sets it to 3
        ' and the yearly block to 6. When a later block finds ListView2 non-empty, it appends rows
        ' if kriteria equals its own number. Otherwise it searches the existing rows by ASM code
        ' and writes its bonus into that row, so one code keeps one summary line across both
        ' blocks.
        Dim kriteria As Byte = 0
        ' Both lists are emptied so that j = 0 matches the index of the first row added below, and
        ' so the ListView2 emptiness tests in both blocks start from zero rows.
        ListView1.Items.Clear()
        ListView2.Items.Clear()

        ' Monthly block. It is skipped silently when ComboBox1 is empty. A missing TM target
        ' scheme in ComboBox2 shows a message and ends the whole click, so the yearly block does
        ' not run either.
        If CheckBox3.Checked = True Then
            If Not ComboBox1.Text = "" Then
                If ComboBox2.Text = "" Then
                    MsgBox("Please, Fill scheme Of TM Target")
                    Exit Sub
                End If

                ' Each command and reader pair is named after the connection that carries it: the
                ' 3 pair on conn3 for the outer ASM list, the plain pair on conn for credit notes
                ' and sales, and the 2 pair on conn2 for the bonus scheme.
                Dim SQLstring As String
                Dim SQLstring2 As String
                Dim SQLstring3 As String
                Dim cmd As MySqlCommand
                Dim cmd2 As MySqlCommand
                Dim cmd3 As MySqlCommand
                Dim rowData As MySqlDataReader
                Dim rowData2 As MySqlDataReader
                Dim rowData3 As MySqlDataReader
                Dim bonus_asm As Double = 0
                ' Target amount for one TM, read once from scheme_bonus_tm_target. Each ASM's
                ' target is this amount times the ASM's distinct TM count.
                Dim bonus_tm_target As Double = 0
                ' Net sales of the ASM being processed: the gross item total minus credit notes.
                ' It is shown as the achievement and is the base of the percentage tests in the
                ' range tiers.
                Dim total_penjualan_tm As Double = 0
                ' Credit-note sum of the current ASM. It is zeroed before each query, so an ASM
                ' without credit notes is not charged the previous ASM's amount.
                Dim total_credit_note As Double = 0
                Dim total_achievement_asm As Double = 0
                Dim total_penjualan_asm As Double = 0
                Dim total_target As Double = 0

                ' Title row at index 0. Ten empty subitems give it the same eleven columns as the
                ' header and the detail rows.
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
                ' j is still 0 here, so this bolds the title row that was just added.
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' Column header row. The detail rows below follow the same positions, and the
                ' bonus text sits at SubItems(8), which is the column the summary copies.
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
                ' j moves to 1, the header row's index, before the header is coloured.
                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' The scheme lookup borrows conn3 and closes it again, because the all-ASM loop
                ' below reopens conn3 for its own long-lived reader.
                If Not connect.conn3.State = ConnectionState.Open Then
                    connect.conn3.Open()
                End If

                ' Only the first matching scheme row is read. With no match the per-TM target
                ' stays 0, so every target column shows 0.
                SQLstring3 = "select * from scheme_bonus_tm_target where bonus_number = @bonus_number "
                cmd3 = New MySqlCommand(SQLstring3, connect.conn3)
                cmd3.Parameters.AddWithValue("@bonus_number", ComboBox2.Text)
                rowData3 = cmd3.ExecuteReader

                If rowData3.Read Then
                    ' The amount is read as text and converted with CDbl, so the stored format has
                    ' to parse under the current culture.
                    bonus_tm_target = CDbl(rowData3.GetString("bonus"))
                Else
                    bonus_tm_target = 0
                End If

                ' The reader is closed, then the command is disposed and the connection closed, in
                ' that order, before conn3 is reused for the sales_asm list.
                rowData3.Close()
                cmd3.Dispose()
                connect.conn3.Close()

                ' The text "all" walks every row of sales_asm. Any other ComboBox1 text is treated
                ' as one ASM code by the Else branch, which takes the displayed name from Label2
                ' instead of from the database.
                If ComboBox1.Text = "all" Then

                    If Not connect.conn3.State = ConnectionState.Open Then
                        connect.conn3.Open()
                    End If

                    ' Ordered by asm_code, so both list views show the ASMs in code order.
                    SQLstring3 = "select * from sales_asm order by asm_code"
                    cmd3 = New MySqlCommand(SQLstring3, connect.conn3)
                    rowData3 = cmd3.ExecuteReader

                    ' One pass per ASM. This reader stays open on conn3 for the whole pass, which
                    ' is why the credit-note and sales queries run on conn and the scheme queries
                    ' run on conn2.
                    While rowData3.Read

                        total_achievement_asm = 0
                        total_penjualan_asm = 0
                        ' Records whether the sales query returned a row. Without one, a zero row
                        ' is written below so the ASM still appears in both lists.
                        Dim Adadata As Boolean = False

                        ' conn is opened at the start of each ASM and closed after its sales
                        ' reader, then reopened on the next pass.
                        If Not connect.conn.State = ConnectionState.Open Then
                            connect.conn.Open()
                        End If

                        total_credit_note = 0

                        ' Sums credit-note item totals for this ASM with credit_note_date between
                        ' the two pickers, both ends included. The dates are spliced into the text
                        ' as toSQLDate output; the code is passed as a parameter. Grouping by
                        ' asm_code returns one row, or none when there are no notes, in which case
                        ' total_credit_note keeps its 0.
                        SQLstring = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.asm_code = @asm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') group by a.asm_code "
                        cmd = New MySqlCommand(SQLstring, connect.conn)
                        cmd.Parameters.AddWithValue("@asm_code", rowData3.GetString("asm_code"))
                        rowData = cmd.ExecuteReader

                        ' The grouping allows at most one row; the loop only picks up the sum when
                        ' it exists.
                        While rowData.Read
                            total_credit_note = rowData.GetDouble("total_cn")
                        End While

                        ' The credit-note reader has to be closed before the next ExecuteReader on
                        ' conn, because one connection holds only one open reader.
                        rowData.Close()
                        cmd.Dispose()

                        ' Aggregates this ASM's sales over the same dates, keyed on deli_date and
                        ' limited to status_actual_of_sales '1'. It counts distinct TM, twoinone
                        ' and PD codes and sums the item totals. The group by asm_code returns one
                        ' row, or none when nothing was delivered.
                        SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and asm_code = @asm_code group by asm_code "
                        cmd = New MySqlCommand(SQLstring, connect.conn)
                        cmd.Parameters.AddWithValue("@asm_code", rowData3.GetString("asm_code"))
                        rowData = cmd.ExecuteReader

                        ' Runs at most once. The ASM's detail line is built cell by cell, so the
                        ' order of the Add calls decides what each column means.
                        While rowData.Read
                            Adadata = True
                            ' The increment comes before the Add so that j names this ASM's row
                            ' when the summary later reads column 8 from it.
                            j = j + 1
                            item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                            item.SubItems.Add(rowData3.GetString("asm_name"))
                            ' Column 2 stays blank to line up with the header's empty column.
                            item.SubItems.Add("")

                            ' Column 3 is the distinct TM count. Its integer part also scales the
                            ' target and selects jumlah_team in both scheme queries.
                            item.SubItems.Add(rowData.GetDouble("jumlah_tm"))

                            ' Column 4 shows the twoinone count minus one unless exactly one PD
                            ' code was counted. Example: 3 twoinone with 2 PD shows 2, 3 twoinone
                            ' with 1 PD shows 3, and 0 twoinone shows "0".
                            If rowData.GetDouble("jumlah_twoinone") > 0 Then
                                If rowData.GetDouble("jumlah_pd") = 1 Then
                                    item.SubItems.Add(rowData.GetDouble("jumlah_twoinone"))
                                Else
                                    item.SubItems.Add(rowData.GetDouble("jumlah_twoinone") - 1)
                                End If
                            Else
                                item.SubItems.Add("0")
                            End If

                            ' Column 5 applies the mirror rule: the PD count minus one unless
                            ' exactly one twoinone code was counted. Example: 2 PD with 3 twoinone
                            ' shows 1, and 2 PD with 1 twoinone shows 2.
                            If rowData.GetDouble("jumlah_pd") > 0 Then
                                If rowData.GetDouble("jumlah_twoinone") = 1 Then
                                    item.SubItems.Add(rowData.GetDouble("jumlah_pd"))
                                Else
                                    item.SubItems.Add(rowData.GetDouble("jumlah_pd") - 1)
                                End If

                            Else
                                item.SubItems.Add("0")
                            End If

                            ' Net achievement for the range. Example: gross sales of 46,000,000
                            ' and credit notes of 2,000,000 give 44,000,000.
                            total_penjualan_tm = rowData.GetDouble("total_penjualan") - total_credit_note

                            ' Column 6 shows the net figure through format_currency.
                            item.SubItems.Add(format_currency(total_penjualan_tm))

                            ' Column 7 is the target: the per-TM amount times the whole-number TM
                            ' count. Example: 10,000,000 per TM and 4 TMs give 40,000,000, so the
                            ' net 44,000,000 is 110 percent.
                            item.SubItems.Add(format_currency(bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))))

                            ' Turns true once either scheme query has written the bonus cells.
                            ' Otherwise two blanks are added after the search, leaving column 8
                            ' empty.
                            Dim ketemu As Boolean = False
                            ' conn2 carries the scheme queries because conn still holds the open
                            ' sales reader for this ASM.
                            If Not connect.conn2.State = ConnectionState.Open Then
                                connect.conn2.Open()
                            End If

                            ' First looks for a top-tier row (acuan_nilai_tertinggi '1') for this
                            ' exact team count whose sampai_achievement is at or below the
                            ' achievement percentage. This percentage uses the gross
                            ' total_penjualan, before credit notes, over the target. Replace turns
                            ' a decimal comma from the number-to-text conversion into a point so
                            ' MySQL reads one number. Example: 46,000,000 / 40,000,000 × 100 =
                            ' 115, so rows with sampai_achievement up to 115 qualify.
                            SQLstring2 = "select * from scheme_bonus_asm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= " & Replace(rowData.GetDouble("total_penjualan") / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100, ",", ".") & " and jumlah_team = " & Int(rowData.GetDouble("jumlah_tm"))
                            cmd2 = New MySqlCommand(SQLstring2, connect.conn2)
                            ' The ASM scheme number comes from ComboBox7, separate from the TM
                            ' target scheme in ComboBox2.
                            cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            rowData2 = cmd2.ExecuteReader

                            ' Only the first returned row is used. The query has no ORDER BY, so
                            ' when several rows qualify, the server's row order decides which one
                            ' applies.
                            If rowData2.Read Then
                                ' When nilai_persen is "1", the bonus is a percentage of net
                                ' sales. The point in bonus_persen is swapped for a comma so CDbl
                                ' reads it as a decimal under a comma-decimal culture; the value
                                ' is divided by 100, applied to total_penjualan_tm and rounded to
                                ' whole units by FormatNumber. Example: "2.5" on 44,000,000 gives
                                ' 1,100,000.
                                If rowData2.GetString("nilai_persen") = "1" Then

                                    item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                    ' The two blanks fill columns 9 and 10 after the bonus in
                                    ' column 8.
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")

                                    bonus_asm += rowData2.GetDouble("bonus")
                                Else
                                    ' Otherwise the fixed bonus amount stored on the row is shown
                                    ' unchanged.
                                    item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")

                                    bonus_asm += rowData2.GetDouble("bonus")
                                End If

                                ketemu = True
                            Else

                                ' No top-tier row matched. The first reader is closed before conn2
                                ' runs the range query, since only one reader can be open on it.
                                rowData2.Close()
                                cmd2.Dispose()

                                ' Range rows (acuan_nilai_tertinggi '0') for the same team count
                                ' are tested in returned order. The first row whose operator test
                                ' passes supplies the bonus and ends the search. These tests use
                                ' the net total_penjualan_tm, not the gross figure used above.
                                SQLstring2 = "select * from scheme_bonus_asm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and jumlah_team = " & Int(rowData.GetDouble("jumlah_tm"))

                                cmd2 = New MySqlCommand(SQLstring2, connect.conn2)
                                cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                                rowData2 = cmd2.ExecuteReader

                                Dim operato As String

                                While rowData2.Read

                                    ' The operator column picks how the net percentage is compared
                                    ' with mulai_achievement and sampai_achievement. Rows with any
                                    ' other operator text are read and skipped.
                                    operato = rowData2.GetString("operator")
                                    Select Case operato
                                        ' "<" needs the percentage strictly between mulai and
                                        ' sampai. Example: 110 matches 100 to 120 but not 110 to
                                        ' 120.
                                        Case "<"
                                            If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 > rowData2.GetDouble("mulai_achievement") And total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 < rowData2.GetDouble("sampai_achievement") Then
                                                If rowData2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                End If
                                                ketemu = True
                                                ' Exit While stops at the first match, so when
                                                ' ranges overlap, the server's row order decides
                                                ' which bonus applies.
                                                Exit While
                                            End If
                                        ' ">" needs the percentage strictly above sampai; mulai is
                                        ' not consulted. Example: 110 matches sampai 100 but not
                                        ' sampai 110.
                                        Case ">"
                                            If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 > rowData2.GetDouble("sampai_achievement") Then
                                                If rowData2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                End If
                                                ketemu = True
                                                Exit While
                                            End If
                                        ' "<=" includes both bounds, so 110 matches the range 100
                                        ' to 110.
                                        Case "<="
                                            If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 >= rowData2.GetDouble("mulai_achievement") And total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 <= rowData2.GetDouble("sampai_achievement") Then
                                                If rowData2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                End If
                                                ketemu = True
                                                Exit While
                                            End If
                                        ' ">=" needs the percentage at or above sampai, so 110
                                        ' matches sampai 110.
                                        Case ">="
                                            If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 >= rowData2.GetDouble("sampai_achievement") Then
                                                If rowData2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                End If
                                                ketemu = True
                                                Exit While
                                            End If
                                        ' "=" needs exact equality with either bound. The
                                        ' percentage is a Double quotient, so it has to land
                                        ' exactly on the stored number. Example: 40,000,000 over
                                        ' 40,000,000 gives exactly 100, which matches a row whose
                                        ' mulai is 100.
                                        Case "="
                                            If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 = rowData2.GetDouble("mulai_achievement") Or total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 = rowData2.GetDouble("sampai_achievement") Then
                                                If rowData2.GetString("nilai_persen") = "1" Then
                                                    item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                Else
                                                    item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                    item.SubItems.Add("")
                                                    item.SubItems.Add("")

                                                    bonus_asm += rowData2.GetDouble("bonus")
                                                End If
                                                ketemu = True
                                                Exit While
                                            End If
                                    End Select
                                End While

                            End If

                            ' No row matched. Columns 8 and 9 become blanks, so the summary copies
                            ' an empty bonus text, which the totalling pass later turns into "0".
                            If ketemu = False Then
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                            End If

                            ' Whichever reader is current, top-tier or range, is closed here.
                            ' conn2 is closed after each sales row and reopened for the next.
                            rowData2.Close()
                            cmd2.Dispose()

                            connect.conn2.Close()
                        End While

                        ' The sales reader is closed only after the scheme work, because that work
                        ' reads the current sales row throughout.
                        rowData.Close()
                        cmd.Dispose()

                        connect.conn.Close()

                        ' No sales in the range. A row with zero counts, zero achievement and
                        ' blank target and bonus cells keeps the ASM visible, and the increment
                        ' leaves j on this row for the summary copy.
                        If Adadata = False Then
                            j = j + 1
                            item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                            item.SubItems.Add(rowData3.GetString("asm_name"))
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

                        ' kriteria 3 means the rows already in ListView2 were created by this
                        ' monthly loop, so this ASM gets a new row appended. Otherwise every
                        ' existing row whose text equals the code gets its column 4 overwritten.
                        If Not ListView2.Items.Count = 0 Then
                            If kriteria = 3 Then
                                item2 = ListView2.Items.Add(rowData3.GetString("asm_code"))
                                item2.SubItems.Add(rowData3.GetString("asm_name"))
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                ' The summary's column 4 takes column 8 of ListView1 row j, which
                                ' is the row just written for this ASM by either the sales branch
                                ' or the zero-row branch.
                                item2.SubItems.Add(ListView1.Items(j).SubItems(8).Text)

                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                            Else
                                ' Every matching row is updated, not only the first, so if a code
                                ' appeared twice both rows would receive the amount.
                                For si As Integer = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(si).Text = rowData3.GetString("asm_code") Then
                                        ListView2.Items(si).SubItems(4).Text = ListView1.Items(j).SubItems(8).Text
                                    End If
                                Next
                            End If

                        Else

                            ' First summary row of the run. It has fourteen cells, 0 to 13,
                            ' matching what the totalling pass indexes: the bonus text goes in
                            ' column 4, and kriteria becomes 3 so that the following ASMs append.
                            item2 = ListView2.Items.Add(rowData3.GetString("asm_code"))
                            item2.SubItems.Add(rowData3.GetString("asm_name"))
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(j).SubItems(8).Text)

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            kriteria = 3
                        End If

                        bonus_asm = 0

                    End While

                    ' The sales_asm reader and conn3 are released only after the last ASM has been
                    ' processed.
                    rowData3.Close()
                    cmd3.Dispose()

                    connect.conn3.Close()
                Else

                    ' Single ASM. The same steps as the loop run once, with ComboBox1's text as
                    ' the code and Label2's text as the name column.
                    total_achievement_asm = 0
                    total_penjualan_asm = 0
                    Dim Adadata As Boolean = False

                    If Not connect.conn.State = ConnectionState.Open Then
                        connect.conn.Open()
                    End If

                    total_credit_note = 0

                    ' Credit-note sum for the chosen code, over the same inclusive date range as
                    ' in the loop.
                    SQLstring = "select sum(b.total) as total_cn from entry_credit_notes a, entry_credit_notes_item b where a.nomor = b.nomor and a.asm_code = @asm_code and (a.credit_note_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.credit_note_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') group by a.asm_code "
                    cmd = New MySqlCommand(SQLstring, connect.conn)
                    cmd.Parameters.AddWithValue("@asm_code", ComboBox1.Text)
                    rowData = cmd.ExecuteReader

                    While rowData.Read
                        total_credit_note = rowData.GetDouble("total_cn")
                    End While

                    rowData.Close()
                    cmd.Dispose()

                    ' Sales aggregate for the chosen code, with the same status filter and
                    ' deli_date range as in the loop.
                    SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(b.total) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  (a.deli_date >= '" & toSQLDate(DateTimePicker1.Value.Date) & "' and a.deli_date <= '" & toSQLDate(DateTimePicker2.Value.Date) & "') and asm_code = @asm_code group by asm_code "
                    cmd = New MySqlCommand(SQLstring, connect.conn)
                    cmd.Parameters.AddWithValue("@asm_code", ComboBox1.Text)
                    rowData = cmd.ExecuteReader

                    ' At most one row. j is advanced before the Add so that it names this row when
                    ' column 8 is copied into the summary.
                    While rowData.Read
                        Adadata = True
                        j = j + 1
                        item = ListView1.Items.Add(ComboBox1.Text)
                        item.SubItems.Add(Label2.Text)
                        item.SubItems.Add("")

                        item.SubItems.Add(rowData.GetDouble("jumlah_tm"))

                        ' Same display rule as in the loop: each of the twoinone and PD counts is
                        ' reduced by one unless the other count is exactly 1.
                        If rowData.GetDouble("jumlah_twoinone") > 0 Then
                            If rowData.GetDouble("jumlah_pd") = 1 Then
                                item.SubItems.Add(rowData.GetDouble("jumlah_twoinone"))
                            Else
                                item.SubItems.Add(rowData.GetDouble("jumlah_twoinone") - 1)
                            End If
                        Else
                            item.SubItems.Add("0")
                        End If

                        If rowData.GetDouble("jumlah_pd") > 0 Then
                            If rowData.GetDouble("jumlah_twoinone") = 1 Then
                                item.SubItems.Add(rowData.GetDouble("jumlah_pd"))
                            Else
                                item.SubItems.Add(rowData.GetDouble("jumlah_pd") - 1)
                            End If

                        Else
                            item.SubItems.Add("0")
                        End If

                        ' Net achievement for the chosen ASM. Gross sales minus credit notes, as
                        ' in the loop.
                        total_penjualan_tm = rowData.GetDouble("total_penjualan") - total_credit_note

                        item.SubItems.Add(format_currency(total_penjualan_tm))

                        ' The target scales with the integer part of the TM count, so a count of 0
                        ' gives a target of 0.
                        item.SubItems.Add(format_currency(bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))))

                        ' Set once the bonus cells have been written, by either the top-tier or
                        ' the range query.
                        Dim ketemu As Boolean = False
                        If Not connect.conn2.State = ConnectionState.Open Then
                            connect.conn2.Open()
                        End If

                        ' Top-tier lookup, again using gross sales over the target, with the ASM
                        ' scheme number taken from ComboBox7.
                        SQLstring2 = "select * from scheme_bonus_asm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '1' and sampai_achievement <= " & Replace(rowData.GetDouble("total_penjualan") / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100, ",", ".") & " and jumlah_team = " & Int(rowData.GetDouble("jumlah_tm"))
                        cmd2 = New MySqlCommand(SQLstring2, connect.conn2)
                        cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                        rowData2 = cmd2.ExecuteReader

                        ' Only the first returned row is used, as in the loop.
                        If rowData2.Read Then
                            If rowData2.GetString("nilai_persen") = "1" Then

                                item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                bonus_asm += rowData2.GetDouble("bonus")
                            Else
                                item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                bonus_asm += rowData2.GetDouble("bonus")
                            End If

                            ketemu = True
                        Else

                            ' Range fallback: the first reader is released before the range query
                            ' runs on conn2.
                            rowData2.Close()
                            cmd2.Dispose()

                            SQLstring2 = "select * from scheme_bonus_asm where bonus_number = @bonus_number and acuan_nilai_tertinggi = '0' and jumlah_team = " & Int(rowData.GetDouble("jumlah_tm"))

                            cmd2 = New MySqlCommand(SQLstring2, connect.conn2)
                            cmd2.Parameters.AddWithValue("@bonus_number", ComboBox7.Text)
                            rowData2 = cmd2.ExecuteReader

                            Dim operato As String

                            While rowData2.Read

                                operato = rowData2.GetString("operator")
                                ' These five operator cases repeat the loop's cases exactly, so
                                ' any change to the comparison rules has to be made in both
                                ' places.
                                Select Case operato
                                    Case "<"
                                        If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 > rowData2.GetDouble("mulai_achievement") And total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 < rowData2.GetDouble("sampai_achievement") Then
                                            If rowData2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            End If
                                            ketemu = True
                                            Exit While
                                        End If
                                    Case ">"
                                        If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 > rowData2.GetDouble("sampai_achievement") Then
                                            If rowData2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            End If
                                            ketemu = True
                                            Exit While
                                        End If
                                    Case "<="
                                        If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 >= rowData2.GetDouble("mulai_achievement") And total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 <= rowData2.GetDouble("sampai_achievement") Then
                                            If rowData2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            End If
                                            ketemu = True
                                            Exit While
                                        End If
                                    Case ">="
                                        If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 >= rowData2.GetDouble("sampai_achievement") Then
                                            If rowData2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            End If
                                            ketemu = True
                                            Exit While
                                        End If
                                    Case "="
                                        If total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 = rowData2.GetDouble("mulai_achievement") Or total_penjualan_tm / (bonus_tm_target * Int(rowData.GetDouble("jumlah_tm"))) * 100 = rowData2.GetDouble("sampai_achievement") Then
                                            If rowData2.GetString("nilai_persen") = "1" Then
                                                item.SubItems.Add(format_currency(FormatNumber(CDbl(Replace(rowData2.GetString("bonus_persen"), ".", ",")) / 100 * (total_penjualan_tm), 0)))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            Else
                                                item.SubItems.Add(format_currency(rowData2.GetString("bonus")))
                                                item.SubItems.Add("")
                                                item.SubItems.Add("")

                                                bonus_asm += rowData2.GetDouble("bonus")
                                            End If
                                            ketemu = True
                                            Exit While
                                        End If
                                End Select
                            End While

                        End If

                        ' No tier matched, so the bonus column stays blank for this ASM.
                        If ketemu = False Then
                            item.SubItems.Add("")
                            item.SubItems.Add("")
                        End If

                        ' The current scheme reader is closed before conn2 is closed.
                        rowData2.Close()
                        cmd2.Dispose()

                        connect.conn2.Close()
                    End While

                    ' Closed only after the scheme work that read from this sales row.
                    rowData.Close()
                    cmd.Dispose()

                    connect.conn.Close()

                    ' Zero row for a code with no sales in the range. The increment keeps j on
                    ' this row.
                    If Adadata = False Then
                        j = j + 1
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

                    ' ListView2 was cleared at the start and nothing in this branch has added to
                    ' it yet. So the Else branch runs: it creates one summary row with the bonus
                    ' text in column 4 and sets kriteria to 3.
                    If Not ListView2.Items.Count = 0 Then
                        If kriteria = 3 Then
                            item2 = ListView2.Items.Add(ComboBox1.Text)
                            item2.SubItems.Add(Label2.Text)
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add(ListView1.Items(j).SubItems(8).Text)

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                        Else
                            For si As Integer = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(si).Text = ComboBox1.Text Then
                                    ListView2.Items(si).SubItems(4).Text = ListView1.Items(j).SubItems(8).Text
                                End If
                            Next
                        End If

                    Else

                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add(ListView1.Items(j).SubItems(8).Text)

                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        kriteria = 3
                    End If

                    bonus_asm = 0

                End If

                ' Two blank separator rows close the month block. The extra increment afterwards
                ' leaves j equal to the index the next Add will get, which the yearly title relies
                ' on when it bolds Items(j). Example: title at 0, header at 1, three ASMs at 2 to
                ' 4, separators at 5 and 6, and j ends at 7.
                j = j + 1
                item = ListView1.Items.Add("") 'PEMBATAS BARIS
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

                j = j + 1
                item = ListView1.Items.Add("") 'PEMBATAS BARIS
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

                j = j + 1
            End If
        End If ' end bonus bulan

        ' Yearly block. It has its own checkbox and can run without the monthly block; in that
        ' case its title becomes row 0 and j is still 0.
        If CheckBox6.Checked = True Then

            'ASM BONUS TAHUN START
            If Not ComboBox1.Text = "" Then

                Dim SQLstring As String
                Dim SQLstring2 As String
                Dim SQLstring3 As String
                Dim cmd As MySqlCommand
                Dim cmd2 As MySqlCommand
                Dim cmd3 As MySqlCommand
                Dim rowData As MySqlDataReader
                Dim rowData2 As MySqlDataReader
                Dim rowData3 As MySqlDataReader
                ' End month number of the interval being walked. The walk stops after processing
                ' the month equal to it.
                Dim repit As Integer
                ' ambil_year and ambil_month hold the month currently being queried. They advance
                ' one calendar month at a time, with December rolling over to January of the next
                ' year.
                Dim ambil_year As Integer
                ' End year of the interval. Only the single-month test reads it; the walking loop
                ' compares month numbers alone.
                Dim akhir_year As Integer
                Dim ambil_month As Integer
                ' row_awal is the ListView1 index just before the first month row, and row_akhir
                ' is the last month row. So the month rows are row_awal + 1 to row_akhir, and the
                ' window and year checks read their text back through these indices.
                Dim row_awal As Integer
                Dim row_akhir As Integer
                Dim i As Integer
                Dim repit2 As Integer
                ' Sums of the six-month window currently being built. They are cleared after each
                ' window.
                Dim counter_total As Double
                Dim counter_target As Double
                ' Best window kept so far. A detail_target of 0 also means no window has been kept
                ' yet.
                Dim detail_total As Double
                Dim detail_target As Double
                Dim bonus_asm As Double = 0
                Dim cek_month_year As Boolean = True
                ' Turns false when a "No Target" month is found in the window or span being
                ' checked.
                Dim ok_loop As Boolean = True
                ' Controls the month walk. It is cleared on the end month, before that month is
                ' queried, so the end month is still processed.
                Dim loop_one As Boolean = True
                Dim total_target As Double = 0
                ' Sales summed over every month row that had sales, across both intervals.
                ' total_target adds the monthly target once per month walked, including months
                ' without sales.
                Dim total_year As Double = 0
                ' Sum of the per-month distinct TM counts, used to pick the detail tier. A TM
                ' active in three months adds 3.
                Dim counter_tm As Double = 0
                Dim counter_two As Double = 0
                Dim counter_pd As Double = 0
                ' Bonus amounts read back from the six-month and twelve-month rows. The larger of
                ' the two goes to summary column 12.
                Dim bonus_6bln As Double = 0
                Dim bonus_12bln As Double = 0

                ' Title row of the year block. j already equals its index, because earlier code
                ' left j at the next free index.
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

                ' Header of the year block. The month rows below put the interval label at
                ' SubItems(2), the month at 3, the year at 4, achievement at 5, target at 6,
                ' percentage at 7 and status at 8. The window and year checks read positions 5, 6
                ' and 8.
                item = ListView1.Items.Add("ASM Code")
                item.SubItems.Add("ASM Name")
                item.SubItems.Add("")
                item.SubItems.Add("Interval")
                item.SubItems.Add("Month")
                item.SubItems.Add("Year")
                item.SubItems.Add("Achievement")
                item.SubItems.Add("Target")
                item.SubItems.Add("Persen(%)")
                item.SubItems.Add("Status")
                item.SubItems.Add("")
                ' j moves onto the header so that it is coloured.
                j = j + 1
                ListView1.Items(j).BackColor = Color.BlueViolet
                ListView1.Items(j).ForeColor = Color.White
                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

                ' "all" walks every sales_asm row; any other ComboBox1 text is handled as one code
                ' in the Else branch.
                If ComboBox1.Text = "all" Then

                    If Not connect.conn3.State = ConnectionState.Open Then
                        connect.conn3.Open()
                    End If

                    ' ASMs are listed in code order, with the reader kept open on conn3 for the
                    ' whole loop.
                    SQLstring3 = "select * from sales_asm order by asm_code"
                    cmd3 = New MySqlCommand(SQLstring3, connect.conn3)
                    rowData3 = cmd3.ExecuteReader

                    ' One pass per ASM. conn3 holds this reader, conn2 holds the scheme reader,
                    ' and conn runs the month and detail queries in sequence.
                    While rowData3.Read

                        total_year = 0
                        total_target = 0

                        If Not connect.conn2.State = ConnectionState.Open Then
                            connect.conn2.Open()
                        End If

                        ' Set once per ASM, before any scheme row, at the index of the last row
                        ' already in the list; the ASM's month rows begin right after it.
                        row_awal = j
                        ' Each scheme row with ComboBox10's number describes two month intervals,
                        ' each with its own monthly target.
                        SQLstring2 = "select * from scheme_bonus_year_asm where bonus_number = @bonus_number "
                        cmd2 = New MySqlCommand(SQLstring2, connect.conn2)
                        cmd2.Parameters.AddWithValue("@bonus_number", ComboBox10.Text)
                        rowData2 = cmd2.ExecuteReader

                        While rowData2.Read

                            ' Year sums and the TM counter restart for each scheme row of this
                            ' ASM.
                            total_year = 0
                            total_target = 0
                            counter_tm = 0

                            ambil_year = rowData2.GetInt16("year_awal_interval1")
                            akhir_year = rowData2.GetInt16("year_akhir_interval1")
                            ambil_month = bulan(rowData2.GetString("bulan_awal_interval1"), "huruf") 'first month of the first interval
                            repit = bulan(rowData2.GetString("bulan_akhir_interval1"), "huruf") 'last month of the first interval

                            ' conn is opened once per scheme row and stays open across both
                            ' intervals and the detail lookup.
                            If Not connect.conn.State = ConnectionState.Open Then
                                connect.conn.Open()
                            End If

                            ' A single-month interval has the same start and end year and month,
                            ' so it needs one query and produces one row.
                            If ambil_year = akhir_year And ambil_month = repit Then

                                ' Aggregates one calendar month through month() and year() of
                                ' deli_date, for sales with status '1'. It sums unit_price, while
                                ' the monthly block sums the item total. The group by returns one
                                ' row or none.
                                SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                                cmd = New MySqlCommand(SQLstring, connect.conn)
                                cmd.Parameters.AddWithValue("@asm_code", rowData3.GetString("asm_code"))

                                ' ExecuteScalar returns Nothing when the grouped query has no row.
                                ' That tells a month without sales apart before the same command
                                ' runs again as a reader.
                                Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                                ' The month's target is added whether or not there were sales, so
                                ' an empty month still counts in the twelve-month percentage.
                                total_target = total_target + rowData2.GetDouble("target_per_bulan_interval1") 'total target per bulan

                                If row > 0 Then
                                    ' Second execution of the same command, now as a reader, to
                                    ' get every column.
                                    rowData = cmd.ExecuteReader

                                    While rowData.Read

                                        ' One detail row per month with sales. j moves to it
                                        ' first, so row_akhir can later be taken from j.
                                        j = j + 1
                                        item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                        item.SubItems.Add(rowData3.GetString("asm_name"))
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                        item.SubItems.Add(ambil_year)
                                        item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                        ' Column 7 is achievement over the month's target in
                                        ' percent, with two decimals. Example: 12,000,000 against
                                        ' 10,000,000 shows 120.00.
                                        item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                        ' "Target" needs sales strictly above the monthly target;
                                        ' equal sales give "No Target". Under the non-cumulative
                                        ' rules, a "No Target" month disqualifies every six-month
                                        ' window containing it and the twelve-month bonus.
                                        If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval1") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            cek_month_year = False
                                        End If

                                        ' The year sums only grow from months that had sales,
                                        ' while the TM counter adds each month's distinct count.
                                        total_year = total_year + rowData.GetDouble("total_penjualan")
                                        counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                        counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                        counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                    End While

                                    rowData.Close()
                                    cmd.Dispose()
                                Else

                                    ' A month without sales still gets a row, showing 0
                                    ' achievement, the monthly target and "No Target".
                                    j = j + 1
                                    item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                    item.SubItems.Add(rowData3.GetString("asm_name"))
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                    item.SubItems.Add(ambil_year)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    cek_month_year = False

                                    If ambil_month = 12 Then
                                        ambil_year = ambil_year + 1
                                        ambil_month = 1
                                    Else
                                        ambil_month = ambil_month + 1
                                    End If

                                End If

                            Else

                                ' Multi-month interval: walk month by month from the start month.
                                loop_one = True

                                While loop_one

                                    ' Only the month number is compared, so the walk ends at the
                                    ' first month equal to repit. Example: a start of 11/2020 with
                                    ' end month 2 queries 11/2020, 12/2020, 1/2021 and 2/2021.
                                    If ambil_month = repit Then
                                        loop_one = False
                                    End If

                                    SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                                    cmd = New MySqlCommand(SQLstring, connect.conn)
                                    cmd.Parameters.AddWithValue("@asm_code", rowData3.GetString("asm_code"))

                                    ' Same empty-month test as in the single-month branch.
                                    Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                                    ' Each walked month adds interval I's monthly target.
                                    total_target = total_target + rowData2.GetDouble("target_per_bulan_interval1") 'total target per bulan

                                    If row > 0 Then
                                        rowData = cmd.ExecuteReader

                                        While rowData.Read

                                            j = j + 1
                                            item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                            item.SubItems.Add(rowData3.GetString("asm_name"))
                                            item.SubItems.Add("Interval I")
                                            item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                            item.SubItems.Add(ambil_year)
                                            item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                            item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                            item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                            If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval1") Then
                                                item.SubItems.Add("Target")
                                            Else
                                                item.SubItems.Add("No Target")
                                                cek_month_year = False
                                            End If

                                            total_year = total_year + rowData.GetDouble("total_penjualan")
                                            counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                            counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                            counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                        End While

                                        rowData.Close()
                                        cmd.Dispose()

                                        ' Advance after the month's rows have been read; December
                                        ' becomes January of the next year.
                                        If ambil_month = 12 Then
                                            ambil_year = ambil_year + 1
                                            ambil_month = 1
                                        Else
                                            ambil_month = ambil_month + 1
                                        End If

                                    Else

                                        ' Empty month: a zero row with "No Target", followed by
                                        ' the same advance.
                                        j = j + 1
                                        item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                        item.SubItems.Add(rowData3.GetString("asm_name"))
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                        item.SubItems.Add(ambil_year)
                                        item.SubItems.Add("0")
                                        item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        cek_month_year = False

                                        If ambil_month = 12 Then
                                            ambil_year = ambil_year + 1
                                            ambil_month = 1
                                        Else
                                            ambil_month = ambil_month + 1
                                        End If

                                    End If

                                End While
                            End If

                            '--------------interval 2------------------
                            ambil_year = rowData2.GetInt16("year_awal_interval2")
                            ' Interval II bounds overwrite the walking variables. Its months are
                            ' appended after interval I's rows, so both intervals form one
                            ' contiguous run of month rows between row_awal and row_akhir.
                            akhir_year = rowData2.GetInt16("year_akhir_interval2")
                            ambil_month = bulan(rowData2.GetString("bulan_awal_interval2"), "huruf") 'first month of the second interval
                            repit = bulan(rowData2.GetString("bulan_akhir_interval2"), "huruf") 'last month of the second interval

                            ' Single-month interval II: one query and one row labelled "Interval
                            ' II".
                            If ambil_year = akhir_year And ambil_month = repit Then

                                SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                                cmd = New MySqlCommand(SQLstring, connect.conn)
                                cmd.Parameters.AddWithValue("@asm_code", rowData3.GetString("asm_code"))

                                Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                                ' Interval II's monthly target is added to the same total_target
                                ' as interval I's.
                                total_target = total_target + rowData2.GetDouble("target_per_bulan_interval2") 'total target per bulan

                                If row > 0 Then
                                    rowData = cmd.ExecuteReader

                                    While rowData.Read

                                        j = j + 1
                                        item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                        item.SubItems.Add(rowData3.GetString("asm_name"))
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                        item.SubItems.Add(ambil_year)
                                        item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                        If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval2") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            cek_month_year = False
                                        End If

                                        total_year = total_year + rowData.GetDouble("total_penjualan")
                                        counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                        counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                        counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                    End While

                                    rowData.Close()
                                    cmd.Dispose()
                                Else

                                    ' Empty single month of interval II, shown with 0 achievement
                                    ' and "No Target".
                                    j = j + 1
                                    item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                    item.SubItems.Add(rowData3.GetString("asm_name"))
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                    item.SubItems.Add(ambil_year)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    cek_month_year = False

                                End If

                            Else

                                ' Multi-month interval II walk, with the same stop rule as
                                ' interval I.
                                loop_one = True

                                While loop_one

                                    If ambil_month = repit Then
                                        loop_one = False
                                    End If

                                    SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                                    cmd = New MySqlCommand(SQLstring, connect.conn)
                                    cmd.Parameters.AddWithValue("@asm_code", rowData3.GetString("asm_code"))

                                    Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                                    ' Each walked month of interval II adds its monthly target.
                                    total_target = total_target + rowData2.GetDouble("target_per_bulan_interval2") 'total target per bulan

                                    If row > 0 Then
                                        rowData = cmd.ExecuteReader

                                        While rowData.Read

                                            j = j + 1
                                            item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                            item.SubItems.Add(rowData3.GetString("asm_name"))
                                            item.SubItems.Add("Interval II")
                                            item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                            item.SubItems.Add(ambil_year)
                                            item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                            item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                            item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                            If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval2") Then
                                                item.SubItems.Add("Target")
                                            Else
                                                item.SubItems.Add("No Target")
                                                cek_month_year = False
                                            End If

                                            total_year = total_year + rowData.GetDouble("total_penjualan")
                                            counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                            counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                            counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                        End While

                                        rowData.Close()
                                        cmd.Dispose()

                                        ' Advance to the next month, rolling December over.
                                        If ambil_month = 12 Then
                                            ambil_year = ambil_year + 1
                                            ambil_month = 1
                                        Else
                                            ambil_month = ambil_month + 1
                                        End If

                                    Else

                                        ' Empty month within interval II's walk.
                                        j = j + 1
                                        item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                        item.SubItems.Add(rowData3.GetString("asm_name"))
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                        item.SubItems.Add(ambil_year)
                                        item.SubItems.Add("0")
                                        item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add("0")
                                        item.SubItems.Add("No Target")
                                        cek_month_year = False

                                        If ambil_month = 12 Then
                                            ambil_year = ambil_year + 1
                                            ambil_month = 1
                                        Else
                                            ambil_month = ambil_month + 1
                                        End If

                                    End If

                                End While

                            End If

                            ' The last month row of both intervals. The month rows now run from
                            ' row_awal + 1 to here.
                            row_akhir = j

                            ' No month rows between the bounds: both bonus rows are written with
                            ' 0, and both amounts are reset.
                            If row_awal = row_akhir Then

                                j = j + 1
                                item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                item.SubItems.Add(rowData3.GetString("asm_name"))
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [6 bulan]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("0")
                                item.SubItems.Add("")
                                ' Bonus rows are tinted and bolded to stand apart from the month
                                ' rows.
                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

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

                                ' Zero amounts, so the summary receives 0 for this ASM.
                                bonus_6bln = 0
                                bonus_12bln = 0

                            Else

                                'cek detail scheme bonus year
                                Dim ketemu_detail As Boolean = False

                                ' Picks the detail tier with the highest jumlah_team not above
                                ' counter_tm. Example: with tiers for 3, 5 and 8 teams, counter_tm
                                ' 6 selects the 5-team tier; counter_tm 2 returns no row and leads
                                ' to the zero rows below.
                                SQLstring = "select * from scheme_bonus_year_asm_detail where bonus_number = @bonus_number and jumlah_team <= " & counter_tm & " order by jumlah_team desc limit 1"
                                cmd = New MySqlCommand(SQLstring, connect.conn)
                                ' Uses the scheme row's own bonus_number, the value matched to
                                ' ComboBox10.
                                cmd.Parameters.AddWithValue("@bonus_number", rowData2.GetString("bonus_number"))
                                rowData = cmd.ExecuteReader

                                ' limit 1 allows at most one row, which produces the six-month row
                                ' and the twelve-month row.
                                While rowData.Read
                                    ketemu_detail = True 'ada bonus

                                    'hitung bonus 6 bulan
                                    j = j + 1
                                    ' Six-month row. Subitems are added up to SubItems(7), so the
                                    ' bonus text lands at SubItems(8), where the read-back below
                                    ' expects it.
                                    item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                    item.SubItems.Add(rowData3.GetString("asm_name"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Year [6 Month]")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")

                                    ' "0" selects the non-cumulative rule, under which a window
                                    ' counts only if every month in it reached "Target".
                                    If rowData.GetString("masa_6bulan_value_cummulative") = "0" Then 'tidak cummulative
                                        ok_loop = True
                                        detail_total = 0
                                        counter_total = 0
                                        detail_target = 0
                                        counter_target = 0

                                        '--- ngitung 6 bulan----
                                        ' The same windows of half the month rows as the cumulative
                                        ' rule below, the last one ending at row_akhir.
                                        For i = row_awal + 1 To row_akhir - Int((row_akhir - (row_awal + 1)) / 2)
                                            If Not (i - row_akhir) - Int(row_awal / 2) = 0 Then

                                                ok_loop = True

                                                ' Window of Int((row_akhir - (row_awal + 1)) / 2) +
                                                ' 1 rows starting at i. Example: 12 month rows at
                                                ' indices 2 to 13 (row_awal 1) give a width of 6 and
                                                ' starts 2 to 8, so the windows run from 2–7 through
                                                ' 8–13.
                                                For repit2 = i To i + Int((row_akhir - (row_awal + 1)) / 2)
                                                    ' A "No Target" month ends this window early; its
                                                    ' partial sums are discarded below.
                                                    If ListView1.Items(repit2).SubItems(8).Text = "No Target" Then
                                                        ok_loop = False
                                                        Exit For
                                                    End If
                                                    ' Achievement and target are read back from the
                                                    ' displayed text: "." is stripped and Int keeps the
                                                    ' whole number, so this relies on format_currency
                                                    ' writing "." only as a thousands separator.
                                                    ' Example: "12.500.000" becomes 12500000.
                                                    counter_total = counter_total + Int(Replace(ListView1.Items(repit2).SubItems(5).Text, ".", ""))
                                                    counter_target = counter_target + Int(Replace(ListView1.Items(repit2).SubItems(6).Text, ".", ""))
                                                Next

                                                ' A failed window leaves the kept best untouched and
                                                ' just clears its own sums.
                                                If ok_loop = False Then
                                                    counter_total = 0
                                                    counter_target = 0
                                                Else
                                                    ' While no window has been kept, a window is taken
                                                    ' if its total beats the kept total. After that, a
                                                    ' window replaces the kept one only with a strictly
                                                    ' higher achievement-to-target ratio, so the
                                                    ' earliest of equal windows stays. Example: 66/60
                                                    ' (110 percent) is kept over a later 70/65 (about
                                                    ' 107.7 percent).
                                                    If detail_target = 0 Then
                                                        If counter_total > detail_total Then
                                                            detail_total = counter_total
                                                            detail_target = counter_target
                                                        End If
                                                    Else
                                                        If counter_total / counter_target > detail_total / detail_target Then
                                                            detail_total = counter_total
                                                            detail_target = counter_target
                                                        End If
                                                    End If
                                                    counter_total = 0
                                                    counter_target = 0
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        Next i

                                        ' detail_total stays 0 unless some window passed. The kept
                                        ' window's ratio is graded: 100 to under 125 percent takes
                                        ' masa_6bulan_100_bonus, 125 to under 150 takes the 125
                                        ' column, and 150 or more takes the 150 column. Example:
                                        ' 66,000,000 over 60,000,000 is 110 percent, the 100 tier.
                                        If detail_total <> 0 Then
                                            If detail_target = 0 Then
                                                If detail_total * 100 >= 100 And detail_total * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                                Else
                                                    If detail_total * 100 * 100 >= 125 And detail_total * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                    Else
                                                        If detail_total >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 6 bulan
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                'cek bonusnya dengan total_achievement dan total_target di year_detail
                                                If detail_total / detail_target * 100 >= 100 And detail_total / detail_target * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                                Else
                                                    If detail_total / detail_target * 100 >= 125 And detail_total / detail_target * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                    Else
                                                        If detail_total / detail_target * 100 >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 6 bulan
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        Else
                                            ' Non-cumulative and every window held a "No Target"
                                            ' month: the six-month bonus is shown as 0.
                                            item.SubItems.Add("Bonus : 0")
                                        End If

                                    Else 'kalo cumulative

                                        ' Cumulative rule: every window counts, months with "No
                                        ' Target" included, and the best ratio is kept by the same
                                        ' comparison.
                                        detail_total = 0
                                        counter_total = 0
                                        detail_target = 0
                                        counter_target = 0

                                        ' Same window starts and width as the non-cumulative scan.
                                        For i = row_awal + 1 To row_akhir - Int((row_akhir - (row_awal + 1)) / 2)
                                            For repit2 = i To i + Int((row_akhir - (row_awal + 1)) / 2)
                                                counter_total = counter_total + Int(Replace(ListView1.Items(repit2).SubItems(5).Text, ".", ""))
                                                counter_target = counter_target + Int(Replace(ListView1.Items(repit2).SubItems(6).Text, ".", ""))
                                            Next
                                            ' Same keep-the-best rule: first by total while
                                            ' nothing is kept, then by a strictly higher ratio.
                                            If detail_target = 0 Then
                                                If counter_total > detail_total Then
                                                    detail_total = counter_total
                                                    detail_target = counter_target
                                                End If
                                            Else
                                                If counter_total / counter_target > detail_total / detail_target Then
                                                    detail_total = counter_total
                                                    detail_target = counter_target
                                                End If
                                            End If
                                            counter_total = 0
                                            counter_target = 0
                                        Next i

                                        'ngitung total bonus year jika cummulative
                                        If detail_total > detail_target Then
                                            ' Reached only when the kept window's total exceeds
                                            ' its target, i.e. above 100 percent; otherwise "Bonus
                                            ' : 0" is written.
                                            If detail_target = 0 Then
                                                If detail_total * 100 >= 100 And detail_total * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                                Else
                                                    If detail_total * 100 * 100 >= 125 And detail_total * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                    Else
                                                        If detail_total >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 6 bulan
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                'cek bonusnya dengan total_achievement dan total_target di year_detail
                                                If detail_total / detail_target * 100 >= 100 And detail_total / detail_target * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                                Else
                                                    If detail_total / detail_target * 100 >= 125 And detail_total / detail_target * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                    Else
                                                        If detail_total / detail_target * 100 >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 6 bulan
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If

                                    End If


                                    ' Reads the amount back from the text just written at
                                    ' SubItems(8): the part after " : " with "." removed. Example:
                                    ' "Bonus : 1.500.000" gives 1500000.
                                    bonus_6bln = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))

                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                    '------------------------------------------------------------------------------------

                                    'hitung bonus 12 bulan
                                    j = j + 1
                                    ' Twelve-month row. Achievement and target are the sums over
                                    ' both intervals, and the bonus text again lands at
                                    ' SubItems(8).
                                    item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                    item.SubItems.Add(rowData3.GetString("asm_name"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Year [12 Month]")
                                    item.SubItems.Add("")
                                    item.SubItems.Add(format_currency(total_year)) 'achievement
                                    item.SubItems.Add(format_currency(total_target)) 'target
                                    ' Percent of the whole span. Example: 130,000,000 over
                                    ' 120,000,000 shows 108.33.
                                    item.SubItems.Add(FormatNumber(total_year / total_target * 100, 2)) ' persen

                                    ' "0" selects the non-cumulative twelve-month rule, under
                                    ' which any "No Target" month row forfeits the bonus.
                                    If rowData.GetString("masa_12bulan_value_cummulative") = "0" Then 'tidak cummulative
                                        ok_loop = True

                                        ' Scans every month row between the bounds and stops at
                                        ' the first "No Target".
                                        For i = row_awal + 1 To row_akhir
                                            If ListView1.Items(i).SubItems(8).Text = "No Target" Then
                                                ok_loop = False
                                                Exit For
                                            End If
                                        Next i

                                        ' All months were on target, so total_year over
                                        ' total_target is graded into the masa_12bulan tiers: 100
                                        ' to under 125, 125 to under 150, and 150 or more.
                                        ' Example: 108.33 percent takes masa_12bulan_100_bonus.
                                        If ok_loop = True Then

                                            If total_target = 0 Then

                                                If total_year * 100 >= 100 And total_year * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_100_bonus")))
                                                Else
                                                    If total_year * 100 >= 125 And total_year * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_125_bonus")))
                                                    Else
                                                        If total_year * 100 >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 12 bulan
                                                        End If
                                                    End If
                                                End If

                                            Else

                                                If total_year / total_target * 100 >= 100 And total_year / total_target * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_100_bonus")))
                                                Else
                                                    If total_year / total_target * 100 >= 125 And total_year / total_target * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_125_bonus")))
                                                    Else
                                                        If total_year / total_target * 100 >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 12 bulan
                                                        End If
                                                    End If
                                                End If

                                            End If

                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If

                                    Else 'kalo cumulative

                                        ' Cumulative twelve-month rule: graded only when the year
                                        ' total exceeds its target, whatever the individual month
                                        ' statuses are.
                                        If total_year > total_target Then

                                            If total_target = 0 Then
                                                If total_year * 100 >= 100 And total_year * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                                Else
                                                    If total_year * 100 * 100 >= 125 And total_year * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                    Else
                                                        If total_year >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 6 bulan
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                'cek bonusnya dengan total_achievement dan total_target di year_detail
                                                If total_year / total_target * 100 >= 100 And total_year / total_target * 100 < 125 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_100_bonus")))
                                                Else
                                                    If total_year / total_target * 100 >= 125 And total_year / total_target * 100 < 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_125_bonus")))
                                                    Else
                                                        If total_year / total_target * 100 >= 150 Then
                                                            item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_150_bonus")))
                                                        Else
                                                            'tidak dapet bonus 12 bulan
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        Else
                                            item.SubItems.Add("Bonus : 0")
                                        End If

                                    End If

                                    ' Same read-back for the twelve-month amount, from the text
                                    ' after " : " with "." removed.
                                    bonus_12bln = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))

                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                    '------------------------------------------------------------------------------------

                                End While

                                ' The detail reader is closed before conn is used again for the
                                ' next scheme row.
                                rowData.Close()
                                cmd.Dispose()

                                ' No detail tier was found for counter_tm, so both bonus rows are
                                ' shown with 0 and both amounts are reset.
                                If ketemu_detail = False Then
                                    bonus_6bln = 0
                                    bonus_12bln = 0
                                    j = j + 1
                                    item = ListView1.Items.Add(rowData3.GetString("asm_code"))
                                    item.SubItems.Add(rowData3.GetString("asm_name"))
                                    item.SubItems.Add("")
                                    item.SubItems.Add("Total Bonus Of Year [6 bulan]")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("")
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("")
                                    ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                    ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)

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
                                End If

                            End If

                        End While

                        ' After all scheme rows of this ASM, conn, the scheme reader and conn2 are
                        ' released before the summary is written.
                        connect.conn.Close()

                        rowData2.Close()
                        cmd2.Dispose()

                        connect.conn2.Close()

                        ' kriteria 6 means the yearly loop created the existing rows, so a new row
                        ' is appended. Otherwise the monthly block made them, and this ASM's row
                        ' gets column 12 set.
                        If Not ListView2.Items.Count = 0 Then
                            If kriteria = 6 Then
                                item2 = ListView2.Items.Add(rowData3.GetString("asm_code"))
                                item2.SubItems.Add(rowData3.GetString("asm_name"))

                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")
                                item2.SubItems.Add("")

                                ' The summary keeps the larger of the two amounts. On a tie the
                                ' six-month amount is written, which is the same value.
                                If bonus_12bln > bonus_6bln Then
                                    item2.SubItems.Add(format_currency(bonus_12bln))
                                Else
                                    item2.SubItems.Add(format_currency(bonus_6bln))
                                End If
                                item2.SubItems.Add("")
                            Else
                                ' Every row whose text equals this ASM's code receives the yearly
                                ' amount in column 12, next to its monthly amount in column 4.
                                For si As Integer = 0 To ListView2.Items.Count - 1
                                    If ListView2.Items(si).Text = rowData3.GetString("asm_code") Then
                                        If bonus_12bln > bonus_6bln Then
                                            ListView2.Items(si).SubItems.Item(12).Text = format_currency(bonus_12bln)
                                        Else
                                            ListView2.Items(si).SubItems.Item(12).Text = format_currency(bonus_6bln)
                                        End If
                                    End If
                                Next
                            End If

                        Else

                            ' ListView2 is still empty: this row starts the list with the yearly
                            ' amount in column 12, and kriteria becomes 6 so that later ASMs
                            ' append.
                            item2 = ListView2.Items.Add(rowData3.GetString("asm_code"))
                            item2.SubItems.Add(rowData3.GetString("asm_name"))

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                            If bonus_12bln > bonus_6bln Then
                                item2.SubItems.Add(format_currency(bonus_12bln))
                            Else
                                item2.SubItems.Add(format_currency(bonus_6bln))
                            End If

                            item2.SubItems.Add("")
                            kriteria = 6

                        End If

                        ''end loop ASM SALES-----------------------------------------------------------------------------------------
                    End While

                    ' The sales_asm reader and conn3 are released after the last ASM.
                    rowData3.Close()
                    cmd3.Dispose()

                    connect.conn3.Close()

                Else

                    ' Single ASM. The same month walk and grading as the loop, using ComboBox1's
                    ' code and Label2's name.
                    total_year = 0
                    total_target = 0

                    If Not connect.conn2.State = ConnectionState.Open Then
                        connect.conn2.Open()
                    End If

                    ' row_awal is taken once, before the scheme rows, so month rows start at the
                    ' next index.
                    row_awal = j
                    SQLstring2 = "select * from scheme_bonus_year_asm where bonus_number = @bonus_number"
                    cmd2 = New MySqlCommand(SQLstring2, connect.conn2)
                    cmd2.Parameters.AddWithValue("@bonus_number", ComboBox10.Text)
                    rowData2 = cmd2.ExecuteReader

                    ' One pass per scheme row with ComboBox10's number.
                    While rowData2.Read

                        total_year = 0
                        total_target = 0

                        ambil_year = rowData2.GetInt16("year_awal_interval1")
                        akhir_year = rowData2.GetInt16("year_akhir_interval1")
                        ambil_month = bulan(rowData2.GetString("bulan_awal_interval1"), "huruf") 'first month of the first interval
                        repit = bulan(rowData2.GetString("bulan_akhir_interval1"), "huruf") 'last month of the first interval

                        ' conn carries the month queries and the detail lookup for this scheme
                        ' row.
                        If Not connect.conn.State = ConnectionState.Open Then
                            connect.conn.Open()
                        End If

                        ' Single-month interval I: one query and one row.
                        If ambil_year = akhir_year And ambil_month = repit Then

                            SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                            cmd = New MySqlCommand(SQLstring, connect.conn)
                            cmd.Parameters.AddWithValue("@asm_code", ComboBox1.Text)

                            ' ExecuteScalar returning Nothing marks a month without sales.
                            Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                            ' The monthly target is added whether or not the month had sales.
                            total_target = total_target + rowData2.GetDouble("target_per_bulan_interval1") 'total target per bulan

                            If row > 0 Then
                                rowData = cmd.ExecuteReader

                                While rowData.Read

                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                    item.SubItems.Add(ambil_year)
                                    item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                    item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                    ' Strictly above target shows "Target"; equal or below shows
                                    ' "No Target".
                                    If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval1") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        cek_month_year = False
                                    End If

                                    total_year = total_year + rowData.GetDouble("total_penjualan")
                                    counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                    counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                    counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                End While

                                rowData.Close()
                                cmd.Dispose()
                            Else

                                ' Empty month: zero achievement and "No Target".
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("Interval I")
                                item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                item.SubItems.Add(ambil_year)
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                cek_month_year = False

                                If ambil_month = 12 Then
                                    ambil_year = ambil_year + 1
                                    ambil_month = 1
                                Else
                                    ambil_month = ambil_month + 1
                                End If

                            End If

                        Else

                            loop_one = True

                            While loop_one

                                ' The end month is still queried in the pass that clears loop_one.
                                If ambil_month = repit Then
                                    loop_one = False
                                End If

                                SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                                cmd = New MySqlCommand(SQLstring, connect.conn)
                                cmd.Parameters.AddWithValue("@asm_code", ComboBox1.Text)

                                Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                                total_target = total_target + rowData2.GetDouble("target_per_bulan_interval1") 'total target per bulan

                                If row > 0 Then
                                    rowData = cmd.ExecuteReader

                                    While rowData.Read

                                        j = j + 1
                                        item = ListView1.Items.Add(ComboBox1.Text)
                                        item.SubItems.Add(Label2.Text)
                                        item.SubItems.Add("Interval I")
                                        item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                        item.SubItems.Add(ambil_year)
                                        item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                        item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval1") * 100, 2))
                                        If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval1") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            cek_month_year = False
                                        End If

                                        total_year = total_year + rowData.GetDouble("total_penjualan")
                                        counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                        counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                        counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                    End While

                                    rowData.Close()
                                    cmd.Dispose()

                                    ' Next month, with December rolling over to January of the
                                    ' next year.
                                    If ambil_month = 12 Then
                                        ambil_year = ambil_year + 1
                                        ambil_month = 1
                                    Else
                                        ambil_month = ambil_month + 1
                                    End If

                                Else

                                    ' Empty month inside the walk, followed by the same advance.
                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval I")
                                    item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                    item.SubItems.Add(ambil_year)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval1")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    cek_month_year = False

                                    If ambil_month = 12 Then
                                        ambil_year = ambil_year + 1
                                        ambil_month = 1
                                    Else
                                        ambil_month = ambil_month + 1
                                    End If

                                End If

                            End While
                        End If

                        '--------------interval 2------------------
                        ambil_year = rowData2.GetInt16("year_awal_interval2")
                        ' Interval II rows are appended after interval I's rows, continuing the
                        ' same run.
                        akhir_year = rowData2.GetInt16("year_akhir_interval2")
                        ambil_month = bulan(rowData2.GetString("bulan_awal_interval2"), "huruf") 'first month of the second interval
                        repit = bulan(rowData2.GetString("bulan_akhir_interval2"), "huruf") 'last month of the second interval

                        ' Single-month interval II.
                        If ambil_year = akhir_year And ambil_month = repit Then

                            SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                            cmd = New MySqlCommand(SQLstring, connect.conn)
                            cmd.Parameters.AddWithValue("@asm_code", ComboBox1.Text)

                            Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                            ' Interval II's target is added to the same total_target.
                            total_target = total_target + rowData2.GetDouble("target_per_bulan_interval2") 'total target per bulan

                            If row > 0 Then
                                rowData = cmd.ExecuteReader

                                While rowData.Read

                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                    item.SubItems.Add(ambil_year)
                                    item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                    item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                    If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval2") Then
                                        item.SubItems.Add("Target")
                                    Else
                                        item.SubItems.Add("No Target")
                                        cek_month_year = False
                                    End If

                                    total_year = total_year + rowData.GetDouble("total_penjualan")
                                    counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                    counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                    counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                End While

                                rowData.Close()
                                cmd.Dispose()
                            Else

                                ' Empty single month of interval II.
                                j = j + 1
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("Interval II")
                                item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                item.SubItems.Add(ambil_year)
                                item.SubItems.Add("0")
                                item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                item.SubItems.Add("0")
                                item.SubItems.Add("No Target")
                                cek_month_year = False

                            End If

                        Else

                            ' Walk over interval II with the same stop-on-month-number rule.
                            loop_one = True

                            While loop_one

                                If ambil_month = repit Then
                                    loop_one = False
                                End If

                                SQLstring = "select asm_code, count(distinct tm_code ) as jumlah_tm, count(distinct twoinone_code ) as jumlah_twoinone , count(distinct pd_code) as jumlah_pd ,sum(unit_price) as total_penjualan from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and  month(a.deli_date) = '" & CInt(ambil_month) & "' and year(a.deli_date) = '" & ambil_year & "' and asm_code = @asm_code group by asm_code "
                                cmd = New MySqlCommand(SQLstring, connect.conn)
                                cmd.Parameters.AddWithValue("@asm_code", ComboBox1.Text)

                                Dim row As Integer = If(cmd.ExecuteScalar Is Nothing, 0, 1)

                                ' Adds interval II's monthly target for each walked month.
                                total_target = total_target + rowData2.GetDouble("target_per_bulan_interval2") 'total target per bulan

                                If row > 0 Then
                                    rowData = cmd.ExecuteReader

                                    While rowData.Read

                                        j = j + 1
                                        item = ListView1.Items.Add(ComboBox1.Text)
                                        item.SubItems.Add(Label2.Text)
                                        item.SubItems.Add("Interval II")
                                        item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                        item.SubItems.Add(ambil_year)
                                        item.SubItems.Add(format_currency(rowData.GetString("total_penjualan")))
                                        item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                        item.SubItems.Add(FormatNumber(rowData.GetDouble("total_penjualan") / rowData2.GetDouble("target_per_bulan_interval2") * 100, 2))
                                        If rowData.GetDouble("total_penjualan") > rowData2.GetDouble("target_per_bulan_interval2") Then
                                            item.SubItems.Add("Target")
                                        Else
                                            item.SubItems.Add("No Target")
                                            cek_month_year = False
                                        End If

                                        total_year = total_year + rowData.GetDouble("total_penjualan")
                                        counter_tm = counter_tm + rowData.GetDouble("jumlah_tm")
                                        counter_two = counter_two + rowData.GetDouble("jumlah_twoinone")
                                        counter_pd = counter_pd + rowData.GetDouble("jumlah_pd")

                                    End While

                                    rowData.Close()
                                    cmd.Dispose()

                                    If ambil_month = 12 Then
                                        ambil_year = ambil_year + 1
                                        ambil_month = 1
                                    Else
                                        ambil_month = ambil_month + 1
                                    End If

                                Else

                                    j = j + 1
                                    item = ListView1.Items.Add(ComboBox1.Text)
                                    item.SubItems.Add(Label2.Text)
                                    item.SubItems.Add("Interval II")
                                    item.SubItems.Add(bulan(ambil_month, "angka")) 'kode
                                    item.SubItems.Add(ambil_year)
                                    item.SubItems.Add("0")
                                    item.SubItems.Add(format_currency(rowData2.GetString("target_per_bulan_interval2")))
                                    item.SubItems.Add("0")
                                    item.SubItems.Add("No Target")
                                    cek_month_year = False

                                    If ambil_month = 12 Then
                                        ambil_year = ambil_year + 1
                                        ambil_month = 1
                                    Else
                                        ambil_month = ambil_month + 1
                                    End If

                                End If

                            End While

                        End If

                        ' Last month row of both intervals for the chosen ASM.
                        row_akhir = j

                        ' No month rows between the bounds, so both bonus rows are written with 0.
                        If row_awal = row_akhir Then

                            j = j + 1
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

                            bonus_6bln = 0
                            bonus_12bln = 0

                        Else

                            'cek detail scheme bonus year
                            Dim ketemu_detail As Boolean = False

                            ' Detail tier with the highest jumlah_team not above counter_tm, as in
                            ' the loop.
                            SQLstring = "select * from scheme_bonus_year_asm_detail where bonus_number = @bonus_number and jumlah_team <= " & counter_tm & " order by jumlah_team desc limit 1"
                            cmd = New MySqlCommand(SQLstring, connect.conn)
                            cmd.Parameters.AddWithValue("@bonus_number", rowData2.GetString("bonus_number"))
                            rowData = cmd.ExecuteReader

                            ' limit 1 allows at most one row here.
                            While rowData.Read
                                ketemu_detail = True 'ada bonus

                                'hitung bonus 6 bulan
                                j = j + 1
                                ' Six-month row for the chosen ASM, with the bonus text at
                                ' SubItems(8).
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [6 Month]")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")
                                item.SubItems.Add("")

                                ' Non-cumulative six-month windows: only windows without a "No
                                ' Target" month count.
                                If rowData.GetString("masa_6bulan_value_cummulative") = "0" Then 'tidak cummulative
                                    ok_loop = True
                                    detail_total = 0
                                    counter_total = 0
                                    detail_target = 0
                                    counter_target = 0

                                    '--- ngitung 6 bulan----
                                    For i = row_awal + 1 To row_akhir - Int((row_akhir - (row_awal + 1)) / 2)
                                        If Not (i - row_akhir) - Int(row_awal / 2) = 0 Then

                                            ok_loop = True

                                            ' Example: 6 month rows at indices 2 to 7 give a width
                                            ' of Int(5 / 2) + 1 = 3 and starts 2 to 5, so the
                                            ' windows are 2–4, 3–5, 4–6 and 5–7.
                                            For repit2 = i To i + Int((row_akhir - (row_awal + 1)) / 2)
                                                If ListView1.Items(repit2).SubItems(8).Text = "No Target" Then
                                                    ok_loop = False
                                                    Exit For
                                                End If
                                                ' Text is read back with "." stripped and truncated
                                                ' by Int, as in the loop.
                                                counter_total = counter_total + Int(Replace(ListView1.Items(repit2).SubItems(5).Text, ".", ""))
                                                counter_target = counter_target + Int(Replace(ListView1.Items(repit2).SubItems(6).Text, ".", ""))
                                            Next

                                            ' A window broken by "No Target" only clears its own
                                            ' sums.
                                            If ok_loop = False Then
                                                counter_total = 0
                                                counter_target = 0
                                            Else
                                                If detail_target = 0 Then
                                                    If counter_total > detail_total Then
                                                        detail_total = counter_total
                                                        detail_target = counter_target
                                                    End If
                                                Else
                                                    ' A strictly higher ratio replaces the kept window;
                                                    ' ties keep the earlier one.
                                                    If counter_total / counter_target > detail_total / detail_target Then
                                                        detail_total = counter_total
                                                        detail_target = counter_target
                                                    End If
                                                End If
                                                counter_total = 0
                                                counter_target = 0
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Next i

                                    ' The kept window is graded into the masa_6bulan tiers; "Bonus
                                    ' : 0" is written when no window qualified.
                                    If detail_total <> 0 Then
                                        If detail_target = 0 Then
                                            If detail_total * 100 >= 100 And detail_total * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                            Else
                                                If detail_total * 100 * 100 >= 125 And detail_total * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                Else
                                                    If detail_total >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 6 bulan
                                                    End If
                                                End If
                                            End If
                                        Else
                                            'cek bonusnya dengan total_achievement dan total_target di year_detail
                                            If detail_total / detail_target * 100 >= 100 And detail_total / detail_target * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                            Else
                                                If detail_total / detail_target * 100 >= 125 And detail_total / detail_target * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                Else
                                                    If detail_total / detail_target * 100 >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 6 bulan
                                                    End If
                                                End If
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                Else 'kalo cumulative

                                    ' Cumulative six-month rule: all windows count, "No Target"
                                    ' months included.
                                    detail_total = 0
                                    counter_total = 0
                                    detail_target = 0
                                    counter_target = 0

                                    ' Same window starts and widths as the non-cumulative scan.
                                    For i = row_awal + 1 To row_akhir - Int((row_akhir - (row_awal + 1)) / 2)
                                        For repit2 = i To i + Int((row_akhir - (row_awal + 1)) / 2)
                                            counter_total = counter_total + Int(Replace(ListView1.Items(repit2).SubItems(5).Text, ".", ""))
                                            counter_target = counter_target + Int(Replace(ListView1.Items(repit2).SubItems(6).Text, ".", ""))
                                        Next
                                        If detail_target = 0 Then
                                            If counter_total > detail_total Then
                                                detail_total = counter_total
                                                detail_target = counter_target
                                            End If
                                        Else
                                            If counter_total / counter_target > detail_total / detail_target Then
                                                detail_total = counter_total
                                                detail_target = counter_target
                                            End If
                                        End If
                                        counter_total = 0
                                        counter_target = 0
                                    Next i

                                    'ngitung total bonus year jika cummulative
                                    If detail_total > detail_target Then
                                        ' Graded only when the kept window exceeds 100 percent of
                                        ' its target.
                                        If detail_target = 0 Then
                                            If detail_total * 100 >= 100 And detail_total * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                            Else
                                                If detail_total * 100 * 100 >= 125 And detail_total * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                Else
                                                    If detail_total >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 6 bulan
                                                    End If
                                                End If
                                            End If
                                        Else
                                            'cek bonusnya dengan total_achievement dan total_target di year_detail
                                            If detail_total / detail_target * 100 >= 100 And detail_total / detail_target * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                            Else
                                                If detail_total / detail_target * 100 >= 125 And detail_total / detail_target * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                Else
                                                    If detail_total / detail_target * 100 >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 6 bulan
                                                    End If
                                                End If
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                End If


                                ' Amount read back from after " : " with "." removed.
                                bonus_6bln = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                '------------------------------------------------------------------------------------

                                'hitung bonus 12 bulan
                                j = j + 1
                                ' Twelve-month row for the chosen ASM, summing both intervals.
                                item = ListView1.Items.Add(ComboBox1.Text)
                                item.SubItems.Add(Label2.Text)
                                item.SubItems.Add("")
                                item.SubItems.Add("Total Bonus Of Year [12 Month]")
                                item.SubItems.Add("")
                                item.SubItems.Add(format_currency(total_year)) 'achievement
                                item.SubItems.Add(format_currency(total_target)) 'target
                                ' Percent of the whole span, with two decimals.
                                item.SubItems.Add(FormatNumber(total_year / total_target * 100, 2)) ' persen

                                ' Non-cumulative twelve-month rule.
                                If rowData.GetString("masa_12bulan_value_cummulative") = "0" Then 'tidak cummulative
                                    ok_loop = True

                                    ' Any "No Target" month between the bounds forfeits the bonus.
                                    For i = row_awal + 1 To row_akhir
                                        If ListView1.Items(i).SubItems(8).Text = "No Target" Then
                                            ok_loop = False
                                            Exit For
                                        End If
                                    Next i

                                    ' All months on target. Example: 150,000,000 over 120,000,000
                                    ' is 125 percent, the masa_12bulan_125_bonus tier.
                                    If ok_loop = True Then

                                        If total_target = 0 Then
                                            If total_year * 100 >= 100 And total_year * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_100_bonus")))
                                            Else
                                                If total_year * 100 >= 125 And total_year * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_125_bonus")))
                                                Else
                                                    If total_year * 100 >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 12 bulan
                                                    End If
                                                End If
                                            End If
                                        Else
                                            If total_year / total_target * 100 >= 100 And total_year / total_target * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_100_bonus")))
                                            Else
                                                If total_year / total_target * 100 >= 125 And total_year / total_target * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_125_bonus")))
                                                Else
                                                    If total_year / total_target * 100 >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 12 bulan
                                                    End If
                                                End If
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                Else 'kalo cumulative

                                    ' Cumulative twelve-month rule: the year total has to exceed
                                    ' its target.
                                    If total_year > total_target Then

                                        If total_target = 0 Then
                                            If total_year * 100 >= 100 And total_year * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_100_bonus")))
                                            Else
                                                If total_year * 100 * 100 >= 125 And total_year * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_125_bonus")))
                                                Else
                                                    If total_year >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_6bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 6 bulan
                                                    End If
                                                End If
                                            End If
                                        Else
                                            'cek bonusnya dengan total_achievement dan total_target di year_detail
                                            If total_year / total_target * 100 >= 100 And total_year / total_target * 100 < 125 Then
                                                item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_100_bonus")))
                                            Else
                                                If total_year / total_target * 100 >= 125 And total_year / total_target * 100 < 150 Then
                                                    item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_125_bonus")))
                                                Else
                                                    If total_year / total_target * 100 >= 150 Then
                                                        item.SubItems.Add("Bonus : " & format_currency(rowData.GetString("masa_12bulan_150_bonus")))
                                                    Else
                                                        'tidak dapet bonus 12 bulan
                                                    End If
                                                End If
                                            End If
                                        End If

                                    Else
                                        item.SubItems.Add("Bonus : 0")
                                    End If

                                End If

                                ' Twelve-month amount read back from the written text.
                                bonus_12bln = CDbl(Replace(Split(ListView1.Items(j).SubItems(8).Text, " : ")(1), ".", ""))

                                ListView1.Items(j).BackColor = Color.FromArgb(223, 237, 254)
                                ListView1.Items(j).Font = New Font(ListView1.Font, FontStyle.Bold)
                                '------------------------------------------------------------------------------------

                            End While

                            ' The detail reader is closed before conn is reused.
                            rowData.Close()
                            cmd.Dispose()

                            ' No detail tier for counter_tm: both bonus rows are written with 0.
                            If ketemu_detail = False Then
                                j = j + 1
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
                            End If

                        End If

                    End While

                    ' Same merge rule as in the loop: append under kriteria 6, otherwise update
                    ' the matching row's column 12, and start the list when it is empty.
                    If Not ListView2.Items.Count = 0 Then
                        If kriteria = 6 Then
                            item2 = ListView2.Items.Add(ComboBox1.Text)
                            item2.SubItems.Add(Label2.Text)

                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")
                            item2.SubItems.Add("")

                            ' The larger of the six-month and twelve-month amounts is written.
                            If bonus_12bln > bonus_6bln Then
                                item2.SubItems.Add(format_currency(bonus_12bln))
                            Else
                                item2.SubItems.Add(format_currency(bonus_6bln))
                            End If
                            item2.SubItems.Add("")
                        Else
                            ' The chosen code's existing monthly row receives the yearly amount in
                            ' column 12.
                            For si As Integer = 0 To ListView2.Items.Count - 1
                                If ListView2.Items(si).Text = ComboBox1.Text Then
                                    If bonus_12bln > bonus_6bln Then
                                        ListView2.Items(si).SubItems.Item(12).Text = format_currency(bonus_12bln)
                                    Else
                                        ListView2.Items(si).SubItems.Item(12).Text = format_currency(bonus_6bln)
                                    End If
                                End If
                            Next
                        End If

                    Else

                        ' ListView2 is empty: a new row carries the yearly amount, and kriteria
                        ' becomes 6.
                        item2 = ListView2.Items.Add(ComboBox1.Text)
                        item2.SubItems.Add(Label2.Text)

                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")
                        item2.SubItems.Add("")

                        If bonus_12bln > bonus_6bln Then
                            item2.SubItems.Add(format_currency(bonus_12bln))
                        Else
                            item2.SubItems.Add(format_currency(bonus_6bln))
                        End If
                        item2.SubItems.Add("")
                        kriteria = 6

                    End If

                    ' In this path the connections are released after the summary is written.
                    connect.conn.Close()

                    rowData2.Close()
                    cmd2.Dispose()

                    connect.conn2.Close()

                End If

                ' Two separator rows end the year block.
                j = j + 1
                item = ListView1.Items.Add("") 'PEMBATAS BARIS
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                j = j + 1
                item = ListView1.Items.Add("") 'PEMBATAS BARIS
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")

                ' j again equals the index the next Add would get.
                j = j + 1

            End If

        End If

        ' Totalling pass over every summary row, whichever block created it.
        If Not ListView2.Items.Count = 0 Then

            For si As Integer = 0 To ListView2.Items.Count - 1

                ' Reset for each row so that each total stands alone.
                Dim total_detail As Double = 0

                ' Empty cells from either block become "0" so the Int conversions below always
                ' find a number.
                If ListView2.Items(si).SubItems(2).Text = "" Then
                    ListView2.Items(si).SubItems(2).Text = "0"
                End If

                If ListView2.Items(si).SubItems(3).Text = "" Then
                    ListView2.Items(si).SubItems(3).Text = "0"
                End If

                If ListView2.Items(si).SubItems(4).Text = "" Then
                    ListView2.Items(si).SubItems(4).Text = "0"
                End If

                If ListView2.Items(si).SubItems(5).Text = "" Then
                    ListView2.Items(si).SubItems(5).Text = "0"
                End If

                If ListView2.Items(si).SubItems(6).Text = "" Then
                    ListView2.Items(si).SubItems(6).Text = "0"
                End If

                If ListView2.Items(si).SubItems(7).Text = "" Then
                    ListView2.Items(si).SubItems(7).Text = "0"
                End If

                If ListView2.Items(si).SubItems(8).Text = "" Then
                    ListView2.Items(si).SubItems(8).Text = "0"
                End If

                If ListView2.Items(si).SubItems(9).Text = "" Then
                    ListView2.Items(si).SubItems(9).Text = "0"
                End If

                If ListView2.Items(si).SubItems(10).Text = "" Then
                    ListView2.Items(si).SubItems(10).Text = "0"
                End If

                If ListView2.Items(si).SubItems(11).Text = "" Then
                    ListView2.Items(si).SubItems(11).Text = "0"
                End If

                If ListView2.Items(si).SubItems(12).Text = "" Then
                    ListView2.Items(si).SubItems(12).Text = "0"
                End If

                ' Each of columns 2 to 12 is read as text with "." removed, truncated by Int and
                ' summed. Example: "750.000" in column 4 and "1.500.000" in column 12 give
                ' 2,250,000.
                total_detail = Int(Replace(ListView2.Items(si).SubItems(2).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(3).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(4).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(5).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(6).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(7).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(8).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(9).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(10).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(11).Text, ".", "")) _
                                        + Int(Replace(ListView2.Items(si).SubItems(12).Text, ".", ""))
                ' Column 13, the last of the fourteen cells, shows the formatted total.
                ListView2.Items(si).SubItems(13).Text = format_currency(total_detail)

            Next

        End If

    End Sub

End Class
