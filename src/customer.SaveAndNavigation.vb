' Writes the customer entry form to the MySQL customer table and pages through the customer list.
' The save handler reads the shared button field to choose between an insert and an update. It
' checks cek_valid right after pengecekan runs, picks a branch code, and builds the SQL from
' escaped form values. Afterwards it clears the form, reloads the list and sets button to 10. The
' three navigation handlers move the shared limit_awal and limit_akhir window by interval within
' jumlah_record, then run commandsql_umum with a LIMIT clause followed by the count query.
Imports MySql.Data.MySqlClient
Partial Public Class customer
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' A button value of 1 inserts and 2 updates. Any other value skips both branches but still
    ''' resets the form, refreshes the list and sets button to 10.
    ''' </summary>
    Private Sub simpan_Click(sender As System.Object, e As System.EventArgs) Handles simpan.Click
        Dim commandsql, location_data, textlocation, tgl_lahirr As String
        tgl_lahirr = ""
        textlocation = ""
        location_data = ""

        Select Case button
            Case 1
                ' cek_valid is read straight after this call, so the validation must run first.
                ' When it is False the handler exits and the form keeps its entries.
                pengecekan()
                If cek_valid = True Then

                    ' A status tag of "ADM" opens a modal branch picker. If the picker returns an
                    ' empty code, the whole customer form closes and nothing is saved. Any other
                    ' tag is used directly as the branch code.
                    If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
                        Dim form_p As New pilihan_cabang
                        form_p.ShowDialog()

                        If form_p.value_branc <> "" Then
                            kode_branc = form_p.value_branc
                            ' Clears the picker's value after copying it into kode_branc.
                            form_p.value_branc = ""
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Else
                        kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
                    End If

                    ' An unchecked birth date picker stores the fixed date 9998-12-31 instead of a
                    ' real date. tgl_lahirr is a String, so the Date is turned into text here and
                    ' passed through toSQLDate later.
                    If DateTimePicker4.Checked = True Then
                        Dim day As Date
                        day = DateTimePicker4.Value
                        tgl_lahirr = day.Date
                    Else
                        tgl_lahirr = Date.Parse("9998-12-31")
                    End If

                    ' TextBox15 is escaped, passed to location_text1, and the result is escaped
                    ' again. The query then splits it on "|" and uses parts 0 to 4 for
                    ' location_text and the four region code columns. If the result has fewer than
                    ' five parts, Split(...)(4) throws IndexOutOfRangeException.
                    location_data = sql_text(location_text1(sql_text(TextBox15.Text)))


                    ' location_code is TextBox15, TextBox5 and TextBox6 joined without a
                    ' separator. Every free-text value goes through sql_text before it is placed
                    ' inside quotes, and the three picker dates go through toSQLDate.
                    commandsql = "insert into customer (customer_code,customer_name_mr,customer_name_mrs,tempat_lahir,tgl_lahir,nik,address1,address2,post_code,location_code,phone,npwp,pkp,class,registration_date,last_sales_date,last_payment_date,location_text,kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa,email,facebook,cabang) values ('" & sql_text(TextBox1.Text) & "','" & sql_text(TextBox2.Text) & "','" & sql_text(TextBox13.Text) & "','" & sql_text(TextBox20.Text) & "','" & toSQLDate(tgl_lahirr) & "','" & sql_text(TextBox21.Text) & "','" & sql_text(TextBox3.Text) & "','" & sql_text(TextBox14.Text) & "','" & sql_text(TextBox4.Text) & "','" & sql_text(TextBox15.Text) & sql_text(TextBox5.Text) & sql_text(TextBox6.Text) & "','" & sql_text(TextBox11.Text) & "','" & sql_text(TextBox12.Text) & "','" & sql_text(ComboBox2.Text) & "','" & sql_text(ComboBox3.Text) & "','" & toSQLDate(DateTimePicker1.Value.Date) & "','" & toSQLDate(DateTimePicker2.Value.Date) & "','" & toSQLDate(DateTimePicker3.Value.Date) & "','" & Split(location_data, "|")(0) & "','" & Split(location_data, "|")(1) & "','" & Split(location_data, "|")(2) & "','" & Split(location_data, "|")(3) & "','" & Split(location_data, "|")(4) & "','" & sql_text(TextBox17.Text) & "','" & sql_text(TextBox18.Text) & "','" & sql_text(kode_branc) & "')"
                    execute_commandsql(commandsql, "insert", "")

                    ' The log text doubles single quotes instead of using sql_text.
                    logging("add data customer [" & Replace(TextBox1.Text, "'", "''") & "," & Replace(TextBox2.Text, "'", "''") & "]")
                Else
                    Exit Sub
                End If
            ' Follows the insert branch step for step, including closing the form when an admin
            ' cancels the branch picker.
            Case 2
                pengecekan()
                If cek_valid = True Then
                    If Menu_Utama.ToolStripStatusLabel5.Tag = "ADM" Then
                        Dim form_p As New pilihan_cabang
                        form_p.ShowDialog()

                        If form_p.value_branc <> "" Then
                            kode_branc = form_p.value_branc
                            form_p.value_branc = ""
                        Else
                            Me.Close()
                            Exit Sub
                        End If
                    Else
                        kode_branc = Menu_Utama.ToolStripStatusLabel5.Tag
                    End If

                    If DateTimePicker4.Checked = True Then
                        Dim day As Date
                        day = DateTimePicker4.Value
                        tgl_lahirr = day.Date
                    Else
                        tgl_lahirr = Date.Parse("9998-12-31")
                    End If

                    location_data = sql_text(location_text1(sql_text(TextBox15.Text)))

                    ' The WHERE clause matches on the Tag of the first selected ListView item, not
                    ' on TextBox1. This lets the customer code itself be changed. It needs an item
                    ' to be selected, or SelectedItems(0) throws.
                    commandsql = "update customer set customer_code = '" & sql_text(TextBox1.Text) & "',customer_name_mr= '" & sql_text(TextBox2.Text) & "',customer_name_mrs= '" & sql_text(TextBox13.Text) & "',tempat_lahir= '" & sql_text(TextBox20.Text) & "',tgl_lahir = '" & toSQLDate(tgl_lahirr) & "',nik= '" & sql_text(TextBox21.Text) & "',address1= '" & sql_text(TextBox3.Text) & "',address2= '" & sql_text(TextBox14.Text) & "',post_code= '" & sql_text(TextBox4.Text) & "',location_code= '" & sql_text(TextBox15.Text) & sql_text(TextBox5.Text) & sql_text(TextBox6.Text) & "',phone= '" & sql_text(TextBox11.Text) & "',npwp= '" & sql_text(TextBox12.Text) & "',pkp= '" & sql_text(ComboBox2.Text) & "',class= '" & sql_text(ComboBox3.Text) & "',registration_date= '" & toSQLDate(DateTimePicker1.Value.Date) & "',last_sales_date= '" & toSQLDate(DateTimePicker2.Value.Date) & "',last_payment_date= '" & toSQLDate(DateTimePicker3.Value.Date) & "',location_text = '" & Split(location_data, "|")(0) & "',kode_provinsi = '" & Split(location_data, "|")(1) & "',kode_kabupaten = '" & Split(location_data, "|")(2) & "',kode_kecamatan = '" & Split(location_data, "|")(3) & "',kode_desa = '" & Split(location_data, "|")(4) & "',email = '" & sql_text(TextBox17.Text) & "', facebook = '" & sql_text(TextBox18.Text) & "', cabang = '" & sql_text(kode_branc) & "' where customer_code = '" & sql_text(ListView1.SelectedItems(0).Tag) & "'"
                    execute_commandsql(commandsql, "update", "")

                    ' The old code and name for the log come from the selected ListView row's text
                    ' and first subitem.
                    logging("edit data customer [" & Replace(TextBox1.Text, "'", "''") & "," & Replace(TextBox2.Text, "'", "''") & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "]")
                Else
                    Exit Sub
                End If
        End Select

        ' Runs after either a successful insert or update. Button 10 matches neither save case, so
        ' a second click on save does not write again.
        customer_text_kosong()
        customer_Active_True()

        refreshall()

        ListView1.Enabled = True
        button = 10
    End Sub


    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string. MySqlHelper.EscapeString then escapes
    ''' quotes and backslashes so the value can sit inside a quoted MySQL literal.
    ''' </summary>
    Private Function sql_text(value As Object) As String
        Return MySqlHelper.EscapeString(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Jumps to the last page. With interval 10 and 25 records, limit_awal = 25 - 5 = 20. With 30
    ''' records, 30 Mod 10 is 0, so limit_awal is moved back to 20. With 10 records or fewer it is
    ''' 0.
    ''' </summary>
    Private Sub last1_Click(sender As System.Object, e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            limit_awal = jumlah_record - (jumlah_record Mod interval)
            If limit_awal = jumlah_record Then
                limit_awal = jumlah_record - interval
            End If
        Else
            limit_awal = 0
        End If

        limit_akhir = jumlah_record
        ' MySQL reads LIMIT as offset,count. Passing jumlah_record as the count only returns the
        ' rows that remain after the offset. The second call runs the count query with the
        ' "navigasi" mode.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps back one page. From offset 20 with interval 10 the window becomes 10 to 20. From
    ''' offset 5 it is clamped to 0 to 10.
    ''' </summary>
    Private Sub previous1_Click(sender As System.Object, e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Steps forward one page. With limit_akhir 20, interval 10 and 25 records, 30 exceeds 25, so
    ''' limit_akhir becomes 25 and limit_awal grows by 10, for example from 10 to 20.
    ''' </summary>
    Private Sub next1_Click(sender As System.Object, e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub
End Class
