' Builds and runs a filtered, paged query of the entry_actual_of_sales table for a sales analysis
' report form. The button handler first checks that a year was entered. It then reads a
' pipe-delimited cut-off date record from checking_date. Next it stacks filter clauses into one
' condition string: one from the search code, one from the chosen week range and one from the
' status tag. That condition feeds both a row query, limited to one page starting at limit_awal,
' and a matching count query, and both go to execute_commandsql with different mode strings.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class report_sales_analysis_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level copies of the last row query and count query, both without a limit clause, so the
    ''' statement text stays available after the button handler returns.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim commandsql, commandsql_qount, error_desc, parameter, dates, group_by, area_name As String
        Dim bod, eod, tipe_partisipasi, array_group_code, condition, parameter1 As String
        Dim search_code As String
        Dim value As Integer
        ' condition starts empty; each later step tests it against "" to choose between starting
        ' the clause and appending with " and ".
        condition = ""
        value = 0
        parameter1 = ""
        group_by = ""
        ' Paging restarts at offset 0 on every search, since limit_awal becomes the offset in the
        ' LIMIT clause built below.
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        limit_awal = 0
        ' Spaces are stripped first, so a year box holding only blanks counts as empty.
        If Replace(TextBox3.Text, " ", "") = "" Then

            MsgBox("Please, Fill of Year", MsgBoxStyle.Information, "Information")
        Else
            dates = checking_date()
            ' Field 0 of the pipe-delimited result is the found flag checked here; fields 2 to 8
            ' supply the date bounds used further down.
            If Split(dates, "|")(0) = "0" Then
                MsgBox("Please check record of cut of date, data not found", MsgBoxStyle.Information, "Information")
            Else
                ' The code is escaped once and reused in every branch, while the emptiness tests
                ' below still look at the raw TextBox1.Text.
                search_code = MySqlHelper.EscapeString(TextBox1.Text)
                ' Only a non-empty search code adds a row filter, and each branch matches it
                ' against the column for the level picked in ComboBox4. For example, Salesperson,
                ' TM and code "T01" give condition " tm_code = 'T01'". A ComboBox4 value matching
                ' no case leaves condition empty.
                Select Case ComboBox1.Text
                    Case "Product"

                        group_by = " group by b.product_code"
                    Case "Salesperson"
                        Select Case ComboBox4.Text
                            Case "ASM"
                                If TextBox1.Text = "" Then
                                    group_by = " group by a.asm_code,a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                                Else
                                    condition = " asm_code = '" & search_code & "'"
                                    group_by = " and a.asm_code = '" & search_code & "' group by a.asm_code,a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                                End If
                            Case "TM"
                                If TextBox1.Text = "" Then
                                    group_by = " group by a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                                Else
                                    condition = " tm_code = '" & search_code & "'"
                                    group_by = " and a.tm_code = '" & search_code & "' group by a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                                End If
                            Case "DB"
                                If TextBox1.Text = "" Then
                                    group_by = " group by a.db_code,pd_code,b.product_code"
                                Else
                                    condition = " db_code = '" & search_code & "'"
                                    group_by = " and a.db_code = '" & search_code & "' group by a.db_code,pd_code,b.product_code"
                                End If
                            Case "TwoinOne"
                                If TextBox1.Text = "" Then
                                    group_by = " group by a.twoinone_code,b.product_code"
                                Else
                                    condition = " twoinone_code = '" & search_code & "'"
                                    group_by = " and a.twoinone_code = '" & search_code & "' group by a.twoinone_code,b.product_code"
                                End If
                            Case "PD"
                                If TextBox1.Text = "" Then
                                    group_by = " group by a.pd_code,b.product_code"
                                Else
                                    condition = " pd_code = '" & search_code & "'"
                                    group_by = " and a.pd_code = '" & search_code & "' group by a.pd_code,b.product_code"
                                End If
                        End Select
                    Case "Area"
                        Select Case ComboBox4.Text
                            Case "Provinsi"
                                If TextBox1.Text = "" Then
                                    group_by = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                                Else
                                    condition = " kode_provinsi = '" & search_code & "'"

                                    group_by = " and kode_provinsi = '" & search_code & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                                End If
                            Case "Kabupaten"
                                ' With no code entered, Kabupaten adds no row filter, the same as
                                ' Provinsi.
                                If TextBox1.Text = "" Then

                                    group_by = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"

                                Else
                                    condition = " kode_kabupaten = '" & search_code & "'"
                                    group_by = " and a.kode_kabupaten = '" & search_code & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"

                                End If

                        End Select
                    Case "Customer"
                        If TextBox1.Text = "" Then

                            group_by = " group by a.customer_code,b.product_code"
                        Else
                            condition = " customer_code = '" & search_code & "'"
                            group_by = " and a.customer_code = '" & search_code & "' group by a.customer_code,b.product_code"
                        End If

                End Select
                conn.Close()
                conn.Open()
                ' Week ranges chain end dates. Week 1 runs from field 2 through field 4, both
                ' inclusive. Each later week starts just after the previous week's end (strict >)
                ' and ends on its own field. So Week 3 is deli_date > field 5 and <= field 6, and
                ' a day on a boundary falls in exactly one week.
                Select Case ComboBox3.Text
                    Case "Week 1"
                        ' A missing end date stops the search with a message; the connection is
                        ' closed before Exit Sub because it was opened just above.
                        If Split(dates, "|")(4) = "" Then
                            MsgBox("end date of week 1 not configure yet", MsgBoxStyle.Information, "Information")
                            conn.Close()
                            Exit Sub
                        Else
                            If condition = "" Then
                                condition = " (deli_date >= '" & toSQLDate2(Split(dates, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(4)) & "') "
                            Else
                                condition = condition & " and (deli_date >= '" & toSQLDate2(Split(dates, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(4)) & "') "
                            End If

                        End If
                    Case "Week 2"
                        ' Weeks 2 to 5 need both the previous week's end date and their own, since
                        ' the lower bound comes from the former.
                        If Split(dates, "|")(4) = "" Or Split(dates, "|")(5) = "" Then
                            MsgBox("end of week 1 or end date of week 2 not configure yet", MsgBoxStyle.Information, "Information")
                            conn.Close()
                            Exit Sub
                        Else
                            If condition = "" Then
                                condition = " (deli_date > '" & toSQLDate2(Split(dates, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(5)) & "') "
                            Else
                                condition = condition & " and (deli_date > '" & toSQLDate2(Split(dates, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(5)) & "') "
                            End If
                        End If
                    Case "Week 3"
                        If Split(dates, "|")(5) = "" Or Split(dates, "|")(6) = "" Then
                            MsgBox("end date of week 2 or end date of week 3 not configure yet", MsgBoxStyle.Information, "Information")
                            conn.Close()
                            Exit Sub
                        Else
                            If condition = "" Then
                                condition = " (deli_date > '" & toSQLDate2(Split(dates, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(6)) & "') "
                            Else
                                condition = condition & " and (deli_date > '" & toSQLDate2(Split(dates, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(6)) & "') "
                            End If
                        End If
                    Case "Week 4"
                        If Split(dates, "|")(6) = "" Or Split(dates, "|")(7) = "" Then
                            MsgBox("end date of week 3 or end date of week 4 not configure yet", MsgBoxStyle.Information, "Information")
                            conn.Close()
                            Exit Sub
                        Else
                            If condition = "" Then
                                condition = " (deli_date > '" & toSQLDate2(Split(dates, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(7)) & "') "
                            Else
                                condition = condition & " and (deli_date > '" & toSQLDate2(Split(dates, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(7)) & "') "
                            End If

                        End If
                    Case "Week 5"
                        If Split(dates, "|")(7) = "" Or Split(dates, "|")(8) = "" Then
                            MsgBox("end date of week 4 or end date of week 5 not configure yet", MsgBoxStyle.Information, "Information")
                            conn.Close()
                            Exit Sub
                        Else
                            If condition = "" Then
                                condition = " (deli_date > '" & toSQLDate2(Split(dates, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(8)) & "') "
                            Else
                                condition = condition & " and (deli_date > '" & toSQLDate2(Split(dates, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(8)) & "') "
                            End If

                        End If
                    ' All spans field 2 through field 3, both inclusive, ignoring the weekly end
                    ' dates; a ComboBox3 value matching no case adds no date filter at all.
                    Case "All"
                        If condition = "" Then
                            condition = " (deli_date >= '" & toSQLDate2(Split(dates, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(3)) & "') "
                        Else
                            condition = condition & " and (deli_date >= '" & toSQLDate2(Split(dates, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(dates, "|")(3)) & "') "
                        End If

                End Select
                conn.Close()
                ' A Tag of 4 adds no status filter; any other Tag value is written as a quoted
                ' status_actual_of_sales match and joined with " and " when a filter already
                ' exists.
                If ToolStripComboBox1.Tag <> 4 Then
                    If condition = "" Then
                        condition = condition & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
                    Else
                        condition = condition & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"

                    End If

                End If


                DataGrid_datafield()
                ' WHERE is prefixed only when some filter exists. For example, Customer code "C01"
                ' with All gives " where  customer_code = 'C01' and (deli_date >= ... and
                ' deli_date <= ...) ". With no filter at all, every row of the table is selected.
                If condition <> "" Then
                    condition = " where " & condition
                End If
                commandsql_umum = "select * from entry_actual_of_sales " & condition & " order by no_order,deli_date asc "
                ' This uses the MySQL LIMIT offset,count form: rows start at limit_awal and at
                ' most interval rows come back. For example, offset 0 and an interval of 50 return
                ' the first 50 rows in no_order, deli_date order.
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                End If

                ' The count query reuses the same condition, so its total covers exactly the rows
                ' the paged query draws from. It is passed with the "navigasi" mode rather than
                ' "select".
                commandsql_umumqount = "select count(*) from entry_actual_of_sales " & condition & " order by no_order,deli_date asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")
            End If
        End If
    End Sub
    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick

        ' Any runtime error in this handler is skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        If ListView1.Items.Count() <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then

            End If
        End If
    End Sub

End Class
