' Saves a sales order header and its item rows to MySQL from this form, and keeps the discount and
' province fields consistent while the user edits. Button3 either inserts a new order or rewrites
' an existing one, depending on the button field. The header comes from the text boxes, date
' pickers and combo boxes, with one item row per qualifying ListView line; nothing is written
' unless pengecekan leaves cek_valid True. The percentage, discount-amount and net-total boxes
' recalculate one another from the subtotal as the user types. The province combo reloads its list
' on mouse down and remembers its previous text in prubahan_combo, and its Tag holds the resolved
' province code that both save paths write.
Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item_lama_vat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read right after pengecekan() runs; a False value ends the click without writing anything.
    ''' </summary>
    Dim cek_valid As Boolean
    ''' <summary>
    ''' Province combo text captured on mouse down; the LostFocus and SelectedIndexChanged handlers
    ''' only look up a code when the text differs from it.
    ''' </summary>
    Dim prubahan_combo As String
    ''' <summary>
    ''' The button field picks the mode: 1 inserts a new order, 2 updates the order whose key is in
    ''' the form's Tag, and any other value does nothing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Select Case button
            Case 1
                pengecekan()
                If Not cek_valid Then
                    Return
                Else
                    Dim rand As System.Random
                    rand = New System.Random()
                    Dim nomor As Integer
' The order key is the random number, then the day, month and year of Now, then the order number.
' Str puts a leading space before a positive number, so nomor 12345 on day 5 of month 3 starts "
' 1234553". Day and month are not padded, so day 1 of month 12 and day 11 of month 2 both give
' "112".
generate_nomor:
                    nomor = rand.Next()
                    Dim query As String = "select *from entry_sales_order where nomor = '" & Str(nomor) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & MySqlHelper.EscapeString(TextBox1.Text) & "' limit 1"
                    ' A nonzero count from execute_commandsql means the key is taken, so a new
                    ' random number is drawn and the key is rebuilt.
                    If Val(execute_commandsql(query, "count", "")) <> 0 Then
                        GoTo generate_nomor
                    End If
                    ' diskon takes the percentage box. The dots are stripped from it, as jumlah_subtotal
                    ' does, and from the net total before Val, so "1.250.000" is stored as 1250000.
                    Dim sql As String = "insert into entry_sales_order (nomor,no_order,deli_date,order_date,customer_code,asm_code,province_code,kabupaten_code,tm_code,db_code,twoinone_code,pd_code,status_sales_order,diskon,total) values ('" & Str(nomor) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & MySqlHelper.EscapeString(TextBox1.Text) & "','" & MySqlHelper.EscapeString(TextBox1.Text) & "','" & toSQLDate(DateTimePicker1.Value.Date) & "','" & toSQLDate(DateTimePicker2.Value.Date) & "','" & MySqlHelper.EscapeString(ComboBox1.Text) & "','" & MySqlHelper.EscapeString(ComboBox2.Text) & "','" & MySqlHelper.EscapeString(Convert.ToString(ComboBox3.Tag)) & "','" & MySqlHelper.EscapeString(Convert.ToString(ComboBox5.Tag)) & "','" & MySqlHelper.EscapeString(ComboBox6.Text) & "','" & MySqlHelper.EscapeString(ComboBox7.Text) & "','" & MySqlHelper.EscapeString(ComboBox9.Text) & "','" & MySqlHelper.EscapeString(ComboBox8.Text) & "','0'," & Val(Replace(TextBox4.Text, ".", "")) & "," & Val(Replace(TextBox8.Text, ".", "")) & ")"
                    ' The header insert and each item insert are separate statements with no
                    ' transaction. An error partway through the loop leaves the header and any
                    ' items already inserted.
                    execute_commandsql(sql, "insert", "")



                    ' A line is saved only if its Tag (the category) is non-empty and its last
                    ' subitem has text; other lines are skipped.
                    For i As Integer = 0 To ListView1.Items.Count - 1
                        If ListView1.Items(i).Tag = "" Then
                            Continue For
                        End If
                        If Len(ListView1.Items(i).SubItems.Item(ListView1.Items(i).SubItems.Count - 1).Text) <> 0 Then
                            ' The Finally below closes the connection after every item, so it is
                            ' reopened on each pass.
                            If conn.State <> ConnectionState.Open Then
                                conn.Open()
                            End If
                            Try
                            Using sqlCmd1 As New MySqlCommand("INSERT INTO entry_sales_order_item (nomor,no_urut,product_code,product_name,vat,quantity,unit,taxable,code_term,unit_price,total,category) VALUES (@nomor,@no_urut,@product_code,@product_name,@vat,@quantity,@unit,@taxable,@code_term,@unit_price,@total,@category)", conn)
                            ' Rebuilt from the same nomor as the header insert, so the item rows
                            ' carry the header's key.
                            sqlCmd1.Parameters.Add("@nomor", MySqlDbType.VarChar, 50).Value = Str(nomor) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & TextBox1.Text
                            ' The sequence number is the list position plus one, so skipped lines
                            ' leave gaps: saved rows at positions 0 and 2 get 1 and 3.
                            sqlCmd1.Parameters.Add("@no_urut", MySqlDbType.Int16, 11).Value = i + 1
                            sqlCmd1.Parameters.Add("@product_code", MySqlDbType.VarChar, 30).Value = ListView1.Items(i).Text
                            sqlCmd1.Parameters.Add("@product_name", MySqlDbType.VarChar, 50).Value = ListView1.Items(i).SubItems(1).Text
                            sqlCmd1.Parameters.Add("@vat", MySqlDbType.VarChar, 10).Value = ListView1.Items(i).SubItems(2).Text
                            sqlCmd1.Parameters.Add("@quantity", MySqlDbType.Int16, 11).Value = ListView1.Items(i).SubItems(3).Text
                            sqlCmd1.Parameters.Add("@unit", MySqlDbType.VarChar, 30).Value = ListView1.Items(i).SubItems(4).Text
                            sqlCmd1.Parameters.Add("@taxable", MySqlDbType.Decimal, 10).Value = ListView1.Items(i).SubItems(5).Text
                            sqlCmd1.Parameters.Add("@code_term", MySqlDbType.VarChar, 15).Value = ListView1.Items(i).SubItems(6).Text
                            ' Dots are thousands separators in the displayed amounts and are
                            ' removed, so "12.500" is sent as 12500.
                            sqlCmd1.Parameters.Add("@unit_price", MySqlDbType.Decimal, 10).Value = Replace(ListView1.Items(i).SubItems(7).Text, ".", "")
                            sqlCmd1.Parameters.Add("@total", MySqlDbType.Decimal, 10).Value = Replace(ListView1.Items(i).SubItems(8).Text, ".", "")
                            sqlCmd1.Parameters.Add("@category", MySqlDbType.VarChar, 30).Value = ListView1.Items(i).Tag
                            sqlCmd1.ExecuteNonQuery()
                            End Using
                            Finally
                            conn.Close()
                            End Try
                        End If
                    Next
                    ' After a successful save the form closes if the first pipe field of
                    ' ButtonItem13's Tag is "0"; form_baru_lagi is called in either case.
                    logging("add data entry sales order [" & TextBox1.Text & "," & ComboBox1.Text & "]")
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then
                        Me.Close()
                    End If
                    form_baru_lagi()
                End If
            Case 2
                pengecekan()
                If Not cek_valid Then
                    Return
                End If
                ' The key in the second pipe field of the form's Tag is both the row selector and
                ' the item key. nomor itself is never changed, so existing item rows keep
                ' matching.
                Dim sql As String = "update entry_sales_order set no_order = '" & MySqlHelper.EscapeString(TextBox1.Text) & "',deli_date = '" & toSQLDate(DateTimePicker1.Value.Date) & "',order_date = '" & toSQLDate(DateTimePicker2.Value.Date) & "',customer_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "',asm_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "',province_code = '" & MySqlHelper.EscapeString(Convert.ToString(ComboBox3.Tag)) & "',kabupaten_code = '" & MySqlHelper.EscapeString(Convert.ToString(ComboBox5.Tag)) & "',tm_code = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "',db_code = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "',twoinone_code = '" & MySqlHelper.EscapeString(ComboBox9.Text) & "',pd_code = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "',diskon = " & Val(Replace(TextBox4.Text, ".", "")) & ",total= " & Val(Replace(TextBox8.Text, ".", "")) & " where nomor = '" & MySqlHelper.EscapeString(Split(Tag, "|")(1)) & "'"
                ' The header update, the delete and the re-inserts are one transaction: a line that
                ' cannot be stored rolls them all back, and the order keeps its old header and items.
                If conn.State <> ConnectionState.Open Then
                    conn.Open()
                End If
                Dim trans As MySqlTransaction = conn.BeginTransaction()
                Try
                Using sqlCmd As New MySqlCommand(sql, conn, trans)
                    sqlCmd.ExecuteNonQuery()
                End Using


                ' Items are replaced, not merged: all rows for the order are deleted, then the
                ' list is inserted again.
                sql = "delete from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(Split(Tag, "|")(1)) & "'"
                Using sqlCmd As New MySqlCommand(sql, conn, trans)
                    sqlCmd.ExecuteNonQuery()
                End Using

                For i As Integer = 0 To ListView1.Items.Count - 1
                    If ListView1.Items(i).Tag = "" Then
                        Continue For
                    End If
                    If Len(ListView1.Items(i).SubItems.Item(ListView1.Items(i).SubItems.Count - 1).Text) <> 0 Then
                        Using sqlCmd1 As New MySqlCommand("INSERT INTO entry_sales_order_item (nomor,no_urut,product_code,product_name,vat,quantity,unit,taxable,code_term,unit_price,total,category) VALUES (@nomor,@no_urut,@product_code,@product_name,@vat,@quantity,@unit,@taxable,@code_term,@unit_price,@total,@category)", conn, trans)
                        ' Uses the stored key instead of building a new one, so the replaced items
                        ' stay attached to the same header.
                        sqlCmd1.Parameters.Add("@nomor", MySqlDbType.VarChar, 50).Value = Split(Tag, "|")(1)
                        sqlCmd1.Parameters.Add("@no_urut", MySqlDbType.Int16, 11).Value = i + 1
                        sqlCmd1.Parameters.Add("@product_code", MySqlDbType.VarChar, 30).Value = ListView1.Items(i).Text
                        sqlCmd1.Parameters.Add("@product_name", MySqlDbType.VarChar, 50).Value = ListView1.Items(i).SubItems(1).Text
                        sqlCmd1.Parameters.Add("@vat", MySqlDbType.VarChar, 10).Value = ListView1.Items(i).SubItems(2).Text
                        sqlCmd1.Parameters.Add("@quantity", MySqlDbType.Int16, 11).Value = ListView1.Items(i).SubItems(3).Text
                        sqlCmd1.Parameters.Add("@unit", MySqlDbType.VarChar, 30).Value = ListView1.Items(i).SubItems(4).Text
                        sqlCmd1.Parameters.Add("@taxable", MySqlDbType.Decimal, 10).Value = ListView1.Items(i).SubItems(5).Text
                        sqlCmd1.Parameters.Add("@code_term", MySqlDbType.VarChar, 15).Value = ListView1.Items(i).SubItems(6).Text
                        sqlCmd1.Parameters.Add("@unit_price", MySqlDbType.Decimal, 10).Value = Replace(ListView1.Items(i).SubItems(7).Text, ".", "")
                        sqlCmd1.Parameters.Add("@total", MySqlDbType.Decimal, 10).Value = Replace(ListView1.Items(i).SubItems(8).Text, ".", "")
                        sqlCmd1.Parameters.Add("@category", MySqlDbType.VarChar, 30).Value = ListView1.Items(i).Tag
                        sqlCmd1.ExecuteNonQuery()
                        End Using
                    End If
                Next
                trans.Commit()
                Catch
                    ' After the rollback the error is rethrown, so the mode reset, logging and
                    ' close below run only on success.
                    trans.Rollback()
                    Throw
                Finally
                    conn.Close()
                End Try
                ' Switches the form back to insert mode, so the next click on Button3 creates a
                ' new order.
                Me.button = 1
                ' The "old data" part is the product code of the selected list line, or empty when
                ' nothing is selected.
                logging("edit data entry sales order [" & TextBox1.Text & "," & ComboBox1.Text & "] and Old data [" & If(ListView1.SelectedItems.Count > 0, ListView1.SelectedItems(0).Text, "") & "]")
                If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then
                    Me.Close()
                End If
                form_baru_lagi()

        End Select
    End Sub

    ''' <summary>
    ''' Left-pads with zeros to four digits: 7 runs the loop for i = 1 to 3 and gives "0007", 12
    ''' gives "0012", and 1234 skips the loop and stays "1234". The result is returned untyped, as
    ''' Object.
    ''' </summary>
    Function format_nomor_urut(ByVal nomor_urt As Integer)
        Dim hasil As String = ""
        For i As Integer = Len(Convert.ToString(nomor_urt)) To 3
            hasil = hasil & "0"
        Next
        Return hasil & Convert.ToString(nomor_urt)
    End Function

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Allows only digits and backspace; any other key is replaced with Chr(0), which cancels
        ' it. Pasted text does not raise KeyPress, so it is not filtered here.
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then
            Beep()
            e.KeyChar = Chr(0)
            Return
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' The Focused check limits the work to the user's own typing. The writes to TextBox5 and
        ' TextBox8 below then do not make TextBox5's handler recompute the percentage.
        If TextBox4.Focused Then
            ' Discount = subtotal × percent / 100 and net = subtotal − discount. For example,
            ' "1.000.000" at 10 gives 100000 and a net of 900000, before format_currency.
            TextBox5.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) * Val(Replace(TextBox4.Text, ".", "")) / 100)
            TextBox8.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) - Val(Replace(TextBox5.Text, ".", "")))
            If TextBox5.Text = "" Then
                TextBox5.Text = "0"
            End If
            If TextBox8.Text = "" Then
                TextBox8.Text = "0"
            End If

            ' The subtotal box is set to "0" only after the calculation above, so the current
            ' figures are not affected.
            If TextBox3.Text = "" Then
                TextBox3.Text = "0"
            End If
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' Focused check, as in TextBox4_TextChanged, keeps the two handlers from driving each
        ' other.
        If TextBox5.Focused Then
            ' Percent = discount × 100 / subtotal; 250000 against 1000000 gives 25. Val returns
            ' Double, so a zero subtotal gives Infinity or NaN here instead of throwing.
            TextBox4.Text = format_currency(Val(Replace(TextBox5.Text, ".", "")) * 100 / Val(Replace(TextBox3.Text, ".", "")))
            TextBox8.Text = format_currency(Val(Replace(TextBox3.Text, ".", "")) - Val(Replace(TextBox5.Text, ".", "")))
            If TextBox4.Text = "" Then
                TextBox4.Text = "0"
            End If
            If TextBox8.Text = "" Then
                TextBox8.Text = "0"
            End If

            If TextBox3.Text = "" Then
                TextBox3.Text = "0"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Formats a date as "yyyy-MM-dd HH:mm:ss" text for the SQL strings, padding each part to two
    ''' digits; day 7 of month 3 at midnight ends "-03-07 00:00:00". The save paths pass
    ''' .Value.Date, so the time is always 00:00:00 there.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)

        ' dateInput has no declared type, so these calls are late-bound and the result is returned
        ' as Object.
        Dim strYear As String = Year(dateInput)
        Dim strMonth As String = Month(dateInput)
        Dim strDay As String = Microsoft.VisualBasic.Day(dateInput)
        Dim strHour As String = Hour(dateInput)
        Dim strMinute As String = Minute(dateInput)
        Dim strSecond As String = Second(dateInput)

        'add zero
        If Len(strHour) = 1 Then
            strHour = "0" & strHour
        ElseIf Len(strHour) = 0 Then
            strHour = "00"
        End If

        If Len(strMinute) = 1 Then
            strMinute = "0" & strMinute
        ElseIf Len(strMinute) = 0 Then
            strMinute = "00"
        End If

        If Len(strSecond) = 1 Then
            strSecond = "0" & strSecond
        ElseIf Len(strSecond) = 0 Then
            strSecond = "00"
        End If

        If Len(strDay) = 1 Then
            strDay = "0" & strDay
        ElseIf Len(strDay) = 0 Then
            strDay = "00"
        End If

        If Len(strMonth) = 1 Then
            strMonth = "0" & strMonth
        ElseIf Len(strMonth) = 0 Then
            strMonth = "00"
        End If

        Dim dateFin = strYear & "-" & strMonth & "-" & strDay & " " & strHour & ":" & strMinute & ":" & strSecond

        Dim dh = dateFin

        Return dh
    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub transaksi_entry_sales_order_item_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Runs DataGrid_datafield again on every resize of the form.
        DataGrid_datafield()
    End Sub

    Private Sub ComboBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.LostFocus

        ' Handles a province name typed by hand: province_detail returns "flag|code", and a flag
        ' of "1" puts the code in the Tag. Otherwise the Tag is cleared, and both save paths then
        ' write an empty province_code.
        If prubahan_combo <> ComboBox3.Text Then
            Dim pecah As String = province_detail(ComboBox3.Text)
            If Split(pecah, "|")(0) = "1" Then
                ComboBox3.Tag = Split(pecah, "|")(1)
            Else
                ComboBox3.Tag = ""
            End If
        End If
    End Sub

    Private Sub ComboBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox3.MouseDown
        ' Records the text before the user picks, so the other ComboBox3 handlers can tell whether
        ' the province changed.
        prubahan_combo = ComboBox3.Text
        ComboBox3.Items.Clear()
        Dim query As String = "select count(*) from master_provinsi"
        ' When master_provinsi has no rows the list is left empty and no reader is opened.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            conn.Open()
            Dim sql = "select *from master_provinsi order by nama_provinsi asc"
            Dim cmd As New MySqlCommand(sql, conn)
            With ComboBox3
                .Items.Clear()
            End With
            Dim reader As MySqlDataReader
            reader = cmd.ExecuteReader
            ' Names are added in alphabetical order, as sorted by the query.
            While reader.Read
                With ComboBox3
                    .Items.Add(reader.GetString("nama_provinsi"))
                End With
            End While
            reader.Close()
            cmd.Dispose()
            conn.Close()
        Else
            ComboBox3.Items.Clear()
        End If

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        ' Only when the text differs from the one recorded on mouse down is the code fetched again
        ' and the dependent combos reset.
        If prubahan_combo <> ComboBox3.Text Then
            conn.Open()
            Dim sql = "select *from master_provinsi where nama_provinsi = @nama_provinsi order by nama_provinsi asc"
            Dim cmd As New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@nama_provinsi", ComboBox3.Text)
            Dim reader As MySqlDataReader
            reader = cmd.ExecuteReader
            ' If several rows share the name, the last one read sets the Tag. If none match, the
            ' Tag keeps its previous value.
            While reader.Read
                ComboBox3.Tag = reader.GetString("kode_provinsi")
            End While
            reader.Close()
            cmd.Dispose()
            conn.Close()
            ' Clears the kabupaten, tm, db, pd and twoinone combos (ComboBox5–9), so they must be
            ' chosen again after a province change.
            ComboBox5.Items.Clear()
            ComboBox5.Text = ""
            ComboBox6.Items.Clear()
            ComboBox6.Text = ""
            ComboBox7.Items.Clear()
            ComboBox7.Text = ""
            ComboBox8.Items.Clear()
            ComboBox8.Text = ""
            ComboBox9.Items.Clear()
            ComboBox9.Text = ""
        End If
    End Sub
End Class
