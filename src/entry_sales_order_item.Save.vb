' Saves a sales order from this form to MySQL when Button3 is clicked, and holds small input
' handlers for the discount and quantity boxes. The shared button value picks the path: 1 builds a
' fresh order number, inserts the item rows and then the header, while 2 rewrites the item rows of
' the order whose number is the second pipe-separated field of Me.Tag and then updates its header.
' In both paths the header is written only after a count shows at least one item row stored under
' the number; otherwise all rows under that number are deleted. Each path calls pengecekan first
' and stops unless cek_valid is True afterwards.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class entry_sales_order_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read right after pengecekan() in both save branches; a False value ends the click before any
    ''' row is written.
    ''' </summary>
    Dim cek_valid As Boolean

    ''' <summary>
    ''' Both branches sum the discounted line totals of the list into subtot, which is stored as the
    ''' header's dp column. After a save the form closes when the first field of
    ''' Menu_Utama.ButtonItem13.Tag is "0", and form_baru_lagi runs in either case.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim sql As String
        Dim un_taxable As Double = 0
        Dim taxs As Double = 0
        Dim price As Double
        Dim diskon, subtot As Double
        Dim nomor As String = ""
        diskon = 0
        price = 0
        subtot = 0
        ' button = 1 inserts a new order and button = 2 edits an existing one; any other value
        ' does nothing.
        Select Case button
            Case 1
                pengecekan()
                If cek_valid = False Then Exit Sub
                'membuat nomor pada penjualan
                Dim r As New Random
                Dim bilR As Integer
                ' A new number is drawn until the count query finds no header with that number, so
                ' an existing order is never reused.
                Do
                    bilR = r.Next()
                    ' The number joins the branch code, a random integer, the unpadded day, month,
                    ' year, hour, minute and second, and the order text from TextBox1. Str gives a
                    ' non-negative number a leading space, so that space becomes part of the key.
                    nomor = kode_branc & "-" & Str(bilR) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & Hour(Now) & Minute(Now) & Second(Now) & TextBox1.Text
                    sql = "select *from entry_sales_order where nomor = '" & MySqlHelper.EscapeString(nomor) & "' limit 1"
                Loop Until Val(execute_commandsql(sql, "count", "")) = 0

                ' Dots are removed as thousands separators before Val, so "1.500" is read as 1500;
                ' the result is used as a percentage below.
                diskon = Val(Replace(TextBox4.Text, ".", ""))
                For a As Integer = 0 To ListView1.Items.Count - 1
                    ' Rows with an empty Tag are skipped. Rows whose last column is empty are also
                    ' skipped, because Len of 0 converts to False.
                    If ListView1.Items(a).Tag = "" Then
                    ElseIf Len(ListView1.Items(a).SubItems(ListView1.Items(a).SubItems.Count - 1).Text) Then
                        If conn.State = ConnectionState.Open Then
                        Else
                            ' Here the connection is opened and closed around each row with no
                            ' transaction, so every inserted row stays stored even if a later row
                            ' fails.
                            conn.Open()
                        End If
                        Dim penyimpanan_item As New MySqlCommand("INSERT INTO entry_sales_order_item (nomor,no_urut,product_code,product_name,vat,quantity,unit,taxable,code_term,unit_price,total,category) VALUES (@nomor,@no_urut,@product_code,@product_name,@vat,@quantity,@unit,@taxable,@code_term,@unit_price,@total,@category)", conn)
                        penyimpanan_item.Parameters.Add("@nomor", MySqlDbType.VarChar, 50)
                        penyimpanan_item.Parameters("@nomor").Value = nomor
                        penyimpanan_item.Parameters.Add("@no_urut", MySqlDbType.Int16, 11)
                        ' no_urut follows the list position, so skipped rows leave gaps; rows 1
                        ' and 3 stored with row 2 skipped give 1 and 3.
                        penyimpanan_item.Parameters("@no_urut").Value = a + 1
                        penyimpanan_item.Parameters.Add("@product_code", MySqlDbType.VarChar, 30)
                        penyimpanan_item.Parameters("@product_code").Value = ListView1.Items(a).Text
                        penyimpanan_item.Parameters.Add("@product_name", MySqlDbType.VarChar, 50)
                        penyimpanan_item.Parameters("@product_name").Value = ListView1.Items(a).SubItems(1).Text
                        penyimpanan_item.Parameters.Add("@vat", MySqlDbType.VarChar, 10)
                        penyimpanan_item.Parameters("@vat").Value = ListView1.Items(a).SubItems(2).Text
                        penyimpanan_item.Parameters.Add("@quantity", MySqlDbType.Int16, 11)
                        penyimpanan_item.Parameters("@quantity").Value = ListView1.Items(a).SubItems(3).Text
                        penyimpanan_item.Parameters.Add("@unit", MySqlDbType.VarChar, 30)
                        penyimpanan_item.Parameters("@unit").Value = ListView1.Items(a).SubItems(4).Text
                        penyimpanan_item.Parameters.Add("@taxable", MySqlDbType.Decimal, 10)
                        penyimpanan_item.Parameters("@taxable").Value = ListView1.Items(a).SubItems(5).Text
                        penyimpanan_item.Parameters.Add("@code_term", MySqlDbType.VarChar, 15)
                        penyimpanan_item.Parameters("@code_term").Value = ListView1.Items(a).SubItems(6).Text
                        penyimpanan_item.Parameters.Add("@unit_price", MySqlDbType.Decimal, 10)
                        ' The price and total columns lose their dots here, as the discount does,
                        ' before they reach the Decimal parameters.
                        penyimpanan_item.Parameters("@unit_price").Value = Replace(ListView1.Items(a).SubItems(7).Text, ".", "")
                        penyimpanan_item.Parameters.Add("@total", MySqlDbType.Decimal, 10)
                        penyimpanan_item.Parameters("@total").Value = Replace(ListView1.Items(a).SubItems(8).Text, ".", "")
                        penyimpanan_item.Parameters.Add("@category", MySqlDbType.VarChar, 30)
                        ' The whole Tag, pipes included, is stored as the category. Tag needs at
                        ' least three pipe-separated fields for the Split calls below.
                        penyimpanan_item.Parameters("@category").Value = ListView1.Items(a).Tag
                        penyimpanan_item.ExecuteNonQuery()
                        conn.Close()

                        price = Val(Replace(ListView1.Items(a).SubItems(8).Text, ".", ""))
                        ' When Tag fields 1 and 2 are both "1", the discounted total goes into
                        ' subtot unchanged. Example: total 1000 with a 10 percent discount gives
                        ' 1000 - 100 = 900.
                        If Split(ListView1.Items(a).Tag, "|")(1) = "1" And Split(ListView1.Items(a).Tag, "|")(2) = "1" Then
                            un_taxable = un_taxable + Math.Round(price - (diskon / 100 * price))
                            subtot = subtot + Math.Round(price - (diskon / 100 * price))
                        Else
                            taxs = taxs + Math.Round(price - (diskon / 100 * price))
                            ' Otherwise the discounted total is divided by Val of Tag field 1.
                            ' Example: total 1000, discount 10, field 1 "2" gives 900 / 2 = 450.
                            ' Math.Round rounds halves to the even neighbour.
                            subtot = subtot + (Math.Round((price - (diskon / 100 * price)) / Val(Split(ListView1.Items(a).Tag, "|")(1))))
                        End If
                    End If
                Next

                ' This count decides whether the order is complete: if no row reached the table,
                ' no header is written.
                sql = "select count(*) from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(nomor) & "'"
                If Int(execute_commandsql(sql, "count", "")) <> 0 Then
                    ' The header gets status '0', the percent discount, the total from TextBox8
                    ' with its dots removed, and subtot as dp. Label17.Tag must hold four
                    ' pipe-separated region codes.
                    sql = "insert into entry_sales_order (nomor,no_order,deli_date,order_date,customer_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,status_sales_order,diskon,total,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,dp) values ('" & MySqlHelper.EscapeString(nomor) & "','" & _
                            MySqlHelper.EscapeString(TextBox1.Text) & "','" & toSQLDate(DateTimePicker1.Value.Date) & "','" & toSQLDate(DateTimePicker2.Value.Date) & "','" & MySqlHelper.EscapeString(TextBox2.Text) & "','" & MySqlHelper.EscapeString(ComboBox2.Text) & "','" & MySqlHelper.EscapeString(ComboBox6.Text) & "','" & MySqlHelper.EscapeString(ComboBox7.Text) & "','" & MySqlHelper.EscapeString(ComboBox9.Text) & "','" & MySqlHelper.EscapeString(ComboBox8.Text) & "','" & MySqlHelper.EscapeString(ComboBox1.Text) & "','0'," & diskon & "," & Val(Replace(TextBox8.Text, ".", "")) & ",'" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(0)) & "','" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(1)) & "','" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(2)) & "','" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(3)) & "'," & subtot & ")"
                    execute_commandsql(sql, "insert", "")
                    logging("add data entry sales order [" & TextBox1.Text & "," & TextBox2.Text & "]")

                    ' Me.Close does not stop this method, so form_baru_lagi still runs after it.
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then Me.Close()
                    form_baru_lagi()
                Else
                    ' With no stored items, the user is told to enter the data again, and rows
                    ' under the new number are removed from both tables.
                    MsgBox("Maaf ada kekeliruan memasukkan data, tolong dimasukkan lagi dari awal", MsgBoxStyle.Information, "Information")
                    sql = "delete from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(nomor) & "'"
                    execute_commandsql(sql, "delete", "")
                    sql = "delete from entry_sales_order where nomor = '" & MySqlHelper.EscapeString(nomor) & "'"
                    execute_commandsql(sql, "delete", "")
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then Me.Close()
                    form_baru_lagi()
                End If

            Case 2
                pengecekan()
                If cek_valid = False Then Exit Sub

                ' Edit mode removes every existing item row first and then reinserts the rows from
                ' the list, in one transaction: a row that cannot be stored rolls both back, and the
                ' order keeps its old items.
                sql = "delete from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"
                ' The connection must be open before BeginTransaction can be called on it.
                If conn.State = ConnectionState.Open Then
                Else
                    conn.Open()
                End If
                Dim trans As MySqlTransaction = conn.BeginTransaction()
                Try
                ' The delete and every insert below use trans, so they commit or roll back as a
                ' unit.
                Dim penghapusan_item As New MySqlCommand(sql, conn, trans)
                penghapusan_item.ExecuteNonQuery()

                diskon = Val(Replace(TextBox4.Text, ".", ""))
                For a As Integer = 0 To ListView1.Items.Count - 1
                    If ListView1.Items(a).Tag = "" Then
                    ElseIf Len(ListView1.Items(a).SubItems(ListView1.Items(a).SubItems.Count - 1).Text) Then
                        If conn.State = ConnectionState.Open Then
                        Else
                            conn.Open()
                        End If
                        Dim penyimpanan_item As New MySqlCommand("INSERT INTO entry_sales_order_item (nomor,no_urut,product_code,product_name,vat,quantity,unit,taxable,code_term,unit_price,total,category) VALUES (@nomor,@no_urut,@product_code,@product_name,@vat,@quantity,@unit,@taxable,@code_term,@unit_price,@total,@category)", conn, trans)
                        penyimpanan_item.Parameters.Add("@nomor", MySqlDbType.VarChar, 50)
                        penyimpanan_item.Parameters("@nomor").Value = Split(Me.Tag, "|")(1)
                        penyimpanan_item.Parameters.Add("@no_urut", MySqlDbType.Int16, 11)
                        penyimpanan_item.Parameters("@no_urut").Value = a + 1
                        penyimpanan_item.Parameters.Add("@product_code", MySqlDbType.VarChar, 30)
                        penyimpanan_item.Parameters("@product_code").Value = ListView1.Items(a).Text
                        penyimpanan_item.Parameters.Add("@product_name", MySqlDbType.VarChar, 50)
                        penyimpanan_item.Parameters("@product_name").Value = ListView1.Items(a).SubItems(1).Text
                        penyimpanan_item.Parameters.Add("@vat", MySqlDbType.VarChar, 10)
                        penyimpanan_item.Parameters("@vat").Value = ListView1.Items(a).SubItems(2).Text
                        penyimpanan_item.Parameters.Add("@quantity", MySqlDbType.Int16, 11)
                        penyimpanan_item.Parameters("@quantity").Value = ListView1.Items(a).SubItems(3).Text
                        penyimpanan_item.Parameters.Add("@unit", MySqlDbType.VarChar, 30)
                        penyimpanan_item.Parameters("@unit").Value = ListView1.Items(a).SubItems(4).Text
                        penyimpanan_item.Parameters.Add("@taxable", MySqlDbType.Decimal, 10)
                        penyimpanan_item.Parameters("@taxable").Value = ListView1.Items(a).SubItems(5).Text
                        penyimpanan_item.Parameters.Add("@code_term", MySqlDbType.VarChar, 15)
                        penyimpanan_item.Parameters("@code_term").Value = ListView1.Items(a).SubItems(6).Text
                        penyimpanan_item.Parameters.Add("@unit_price", MySqlDbType.Decimal, 10)
                        penyimpanan_item.Parameters("@unit_price").Value = Replace(ListView1.Items(a).SubItems(7).Text, ".", "")
                        penyimpanan_item.Parameters.Add("@total", MySqlDbType.Decimal, 10)
                        penyimpanan_item.Parameters("@total").Value = Replace(ListView1.Items(a).SubItems(8).Text, ".", "")
                        penyimpanan_item.Parameters.Add("@category", MySqlDbType.VarChar, 30)
                        penyimpanan_item.Parameters("@category").Value = ListView1.Items(a).Tag
                        penyimpanan_item.ExecuteNonQuery()
                        price = Val(Replace(ListView1.Items(a).SubItems(8).Text, ".", ""))
                        If Split(ListView1.Items(a).Tag, "|")(1) = "1" And Split(ListView1.Items(a).Tag, "|")(2) = "1" Then
                            un_taxable = un_taxable + Math.Round(price - (diskon / 100 * price))
                            subtot = subtot + Math.Round(price - (diskon / 100 * price))
                        Else
                            taxs = taxs + Math.Round(price - (diskon / 100 * price))
                            subtot = subtot + (Math.Round((price - (diskon / 100 * price)) / Val(Split(ListView1.Items(a).Tag, "|")(1))))
                        End If
                    End If
                Next
                ' The commit happens only after every list row has been processed, including the
                ' subtot sums.
                trans.Commit()
                Catch
                    ' Throw re-raises the error after the rollback, so the count and header update
                    ' below are skipped when any row fails.
                    trans.Rollback()
                    Throw
                Finally
                    ' Finally closes the connection on both success and failure.
                    conn.Close()
                End Try

                sql = "select count(*) from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"
                ' If the edited list left no storable rows, the else branch deletes the order's
                ' header as well as its items.
                If Int(execute_commandsql(sql, "count", "")) <> 0 Then
                    sql = "update entry_sales_order set no_order = '" & _
                            MySqlHelper.EscapeString(TextBox1.Text) & "',deli_date = '" & toSQLDate(DateTimePicker1.Value.Date) & "',order_date = '" & toSQLDate(DateTimePicker2.Value.Date) & "',customer_code = '" & MySqlHelper.EscapeString(TextBox2.Text) & "',asm_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "',tm_code = '" & MySqlHelper.EscapeString(ComboBox6.Text) & "',db_code = '" & MySqlHelper.EscapeString(ComboBox7.Text) & "',twoinone_code = '" & MySqlHelper.EscapeString(ComboBox9.Text) & "',pd_code = '" & MySqlHelper.EscapeString(ComboBox8.Text) & "',canvas_code = '" & MySqlHelper.EscapeString(ComboBox1.Text) & "',diskon = " & diskon & ",total= " & Val(Replace(TextBox8.Text, ".", "")) & ",kode_provinsi='" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(0)) & "',kode_kabupaten='" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(1)) & "',kode_kecamatan='" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(2)) & "',kode_desa='" & MySqlHelper.EscapeString(Split(Label17.Tag, "|")(3)) & "',dp = " & subtot & " where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"
                    execute_commandsql(sql, "update", "")
                    ' Resetting to 1 makes the next save insert a new order instead of editing
                    ' this one.
                    button = 1
                    ' The old-data part of the log is the product code of the selected list row,
                    ' or empty when no row is selected.
                    logging("edit data entry sales order [" & TextBox1.Text & "," & TextBox2.Text & "] and Old data [" & If(ListView1.SelectedItems.Count > 0, ListView1.SelectedItems(0).Text, "") & "]")
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then Me.Close()
                    form_baru_lagi()
                Else
                    MsgBox("Maaf ada kekeliruan memasukkan data, tolong dimasukkan lagi dari awal", MsgBoxStyle.Information, "Information")
                    sql = "delete from entry_sales_order_item where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"
                    execute_commandsql(sql, "delete", "")
                    sql = "delete from entry_sales_order where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"
                    execute_commandsql(sql, "delete", "")
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then Me.Close()
                    form_baru_lagi()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Pads with zeros to a width of at least four characters. For 7, Len is 1 and the loop runs
    ''' for 1 to 3, giving "0007". For 42 it gives "0042". For 12345 the loop never runs and the
    ''' number is returned unchanged.
    ''' </summary>
    Function format_nomor_urut(ByVal nomor_urt As Integer)
        Dim hasil As String = ""
        For a As Integer = Len(Convert.ToString(nomor_urt)) To 3
            hasil = hasil & "0"
        Next
        Return hasil & Convert.ToString(nomor_urt)
    End Function
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Only digits and backspace (Chr(8)) pass. Any other key beeps and has its KeyChar
        ' overwritten.
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' The Focused check recalculates only while the user types. Text set by code while the box
        ' has no focus does not start jumlah_subtotal.
        If TextBox4.Focused = True Then
            jumlah_subtotal()
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' Same focus guard as the discount box, so the subtotal follows user typing in the
        ' quantity box only.
        If TextBox5.Focused = True Then
            jumlah_subtotal()
        End If
    End Sub
End Class
