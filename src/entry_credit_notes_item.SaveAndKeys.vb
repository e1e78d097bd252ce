' Saves a credit note header and its line items to MySQL, as a new record or as an edit of the
' loaded one, and moves focus through the entry fields on Enter. Button3_Click branches on the
' form-level button value. Each branch runs pengecekan and goes on only if cek_valid is True. It
' then writes the header through execute_commandsql, with dates formatted by toSQLDate, and adds
' one parameterized entry_credit_notes_item row per qualifying ListView1 item on conn.
' format_nomor_urut derives the next sequence number from stored credit_note_number values, using
' its own connection conn2.
Imports MySql.Data.MySqlClient
Partial Public Class entry_credit_notes_item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles saving. When button is 1 it inserts a new credit note, and when it is 2 it
    ''' overwrites the record whose key is in Me.Tag. Any other value saves nothing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        Select Case button

            Case 1

                ' pengecekan has to set cek_valid before it is read. The empty Then branch means
                ' an invalid form is left exactly as it is.
                pengecekan()
                If cek_valid = False Then
                Else
                    Dim generator As New Random

                    '' buat nomor credit note yang belum dipakai

Loop1:
                    ' Makes a candidate key from the branch code, Str of a random non-negative
                    ' Integer (Str puts a leading space before it), the unpadded day, month and
                    ' year, and TextBox1. Because day and month are unpadded, different dates can
                    ' give the same digits, so the random part is what keeps keys apart.
                    Dim kode As Integer = generator.Next()
                    Dim nomor As String = kode_branc & "-" & Str(kode) & Microsoft.VisualBasic.Day(Now) & Month(Now) & Year(Now) & TextBox1.Text

                    Dim command As String
                    command = "select *from entry_credit_notes where nomor = '" & MySqlHelper.EscapeString(nomor) & "' limit 1"
                    Dim result_code As Double

                    ' Counts rows that already use the candidate key. Any non-zero count jumps
                    ' back to Loop1 (VB labels ignore case) and draws a new random number, so the
                    ' insert below only runs with an unused key.
                    result_code = execute_commandsql(command, "count", "")

                    If result_code = 0 Then
                    Else
                        GoTo loop1
                    End If

                    '' proses simpan data credit note
                    command = "insert into entry_credit_notes (nomor,credit_note_number,type_transaction,credit_note_date," &
                    "received_no,customer_code,warehouse_code,deliveryman_code,invoice_number,spv_code,coordinator_code,verificator_code," &
                    "collector_code,asm_code,tm_code,db_code,twoinone_code,pd_code,canvas_code,total,status,nomor_sales_order,no_order," &
                    "kode_provinsi,kode_kabupaten,kode_kecamatan,kode_desa) values ('" & MySqlHelper.EscapeString(nomor) & "','" & MySqlHelper.EscapeString(TextBox1.Text) & "','" & MySqlHelper.EscapeString(ComboBox9.Text) & "','" &
                    toSQLDate(DateTimePicker1.Value.Date) & "','" & MySqlHelper.EscapeString(TextBox2.Text) & "','" & MySqlHelper.EscapeString(Label3.Text) & "','" & MySqlHelper.EscapeString(ComboBox2.Text) & "','" & MySqlHelper.EscapeString(Label26.Text) & "','" &
                    MySqlHelper.EscapeString(TextBox4.Text) & "','" & MySqlHelper.EscapeString(Label14.Text) & "','" & MySqlHelper.EscapeString(Label22.Text) & "','" & MySqlHelper.EscapeString(Label23.Text) & "','" & MySqlHelper.EscapeString(Label12.Text) & "','" &
                    MySqlHelper.EscapeString(Label31.Text) & "','" & MySqlHelper.EscapeString(Label32.Text) & "','" & MySqlHelper.EscapeString(Label33.Text) & "','" & MySqlHelper.EscapeString(Label21.Text) & "','" & MySqlHelper.EscapeString(Label36.Text) & "','" & MySqlHelper.EscapeString(Label38.Text) & "'," &
                    Val(Replace(TextBox3.Text, ".", "")) & ",'0','" & MySqlHelper.EscapeString(Split(TextBox4.Tag, "|")(0)) & "','" & MySqlHelper.EscapeString(Split(TextBox4.Tag, "|")(1)) & "','" & MySqlHelper.EscapeString(Label40.Text) & "','" & MySqlHelper.EscapeString(Label41.Text) & "','" & MySqlHelper.EscapeString(Label42.Text) & "','" & MySqlHelper.EscapeString(Label43.Text) & "')"

                    ' Inserts the header with status '0'. The total is TextBox3 with the thousands
                    ' dots removed and then passed through Val, so "1.250.000" becomes 1250000.
                    ' TextBox4.Tag must hold at least one "|": the part before it becomes
                    ' nomor_sales_order and the part after it becomes no_order, and indexing (1)
                    ' fails without it.
                    execute_commandsql(command, "insert", "")

                    '' proses isi data detail credit note

                    For x As Integer = 0 To ListView1.Items.Count - 1

                        ' Skips a row whose Tag is empty. For every other row the Tag is stored as
                        ' the item's category.
                        If ListView1.Items(x).Tag = "" Then
                        Else
                            ' Also skips a row whose last subitem is blank, so only rows filled
                            ' out to the final column are saved.
                            If Len(ListView1.Items(x).SubItems(ListView1.Items(x).SubItems.Count - 1).Text) = 0 Then
                            Else

                                ' The shared conn is opened on demand and closed after each row,
                                ' so every item insert opens it again.
                                If Not conn.State = ConnectionState.Open Then
                                    conn.Open()
                                End If

                                Dim cmd As MySqlCommand


                                cmd = New MySqlCommand("INSERT INTO entry_credit_notes_item (nomor,no_urut,product_code,product_name,vat,quantity,unit,unit_price,total,category) VALUES (@nomor,@no_urut,@product_code,@product_name,@vat,@quantity,@unit,@unit_price,@total,@category)", conn)

                                cmd.Parameters.Add("@nomor", MySqlDbType.VarChar, 50)
                                cmd.Parameters("@nomor").Value = nomor

                                cmd.Parameters.Add("@no_urut", MySqlDbType.Int16, 11)
                                ' no_urut comes from the ListView index, not from a count of saved
                                ' rows. If the second row is skipped, the saved rows are numbered
                                ' 1 and 3.
                                cmd.Parameters("@no_urut").Value = x + 1

                                cmd.Parameters.Add("@product_code", MySqlDbType.VarChar, 30)
                                cmd.Parameters("@product_code").Value = ListView1.Items(x).Text

                                cmd.Parameters.Add("@product_name", MySqlDbType.VarChar, 50)
                                cmd.Parameters("@product_name").Value = ListView1.Items(x).SubItems(1).Text

                                cmd.Parameters.Add("@vat", MySqlDbType.VarChar, 10)
                                cmd.Parameters("@vat").Value = ListView1.Items(x).SubItems(2).Text

                                ' A blank quantity, or one that Val reads as zero (which includes
                                ' non-numeric text), is stored as 0.
                                If ListView1.Items(x).SubItems(3).Text = "" Or Val(ListView1.Items(x).SubItems(3).Text) = 0 Then
                                    cmd.Parameters.Add("@quantity", MySqlDbType.Int16, 11)
                                    cmd.Parameters("@quantity").Value = "0"
                                Else
                                    cmd.Parameters.Add("@quantity", MySqlDbType.Int16, 11)
                                    cmd.Parameters("@quantity").Value = ListView1.Items(x).SubItems(3).Text
                                End If

                                cmd.Parameters.Add("@unit", MySqlDbType.VarChar, 30)
                                cmd.Parameters("@unit").Value = ListView1.Items(x).SubItems(4).Text

                                cmd.Parameters.Add("@unit_price", MySqlDbType.Decimal, 10)
                                ' Dots are removed so a value like "12.500" is sent as "12500" and
                                ' the provider converts the string to a decimal. Any comma in the
                                ' text is left as it is.
                                cmd.Parameters("@unit_price").Value = Replace(ListView1.Items(x).SubItems(5).Text, ".", "")

                                cmd.Parameters.Add("@total", MySqlDbType.Decimal, 10)
                                cmd.Parameters("@total").Value = Replace(ListView1.Items(x).SubItems(6).Text, ".", "")

                                cmd.Parameters.Add("@category", MySqlDbType.VarChar, 30)
                                cmd.Parameters("@category").Value = ListView1.Items(x).Tag

                                cmd.ExecuteNonQuery()
                                conn.Close()
                            End If
                        End If
                    Next
                    ' Logged only after the header and all item rows have been written.
                    logging("add data entry credit note [" & TextBox1.Text & "," & Label3.Text & "]")
                    ' When the first "|" field of Menu_Utama.ButtonItem13.Tag is "0", the form
                    ' closes after saving. form_baru_lagi still runs on the next line in both
                    ' cases.
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then
                        Me.Close()
                    End If
                    form_baru_lagi()
                End If


            Case 2

                ' Edit branch. It expects the stored key of the record being edited in the second
                ' "|" field of Me.Tag.
                pengecekan()
                If cek_valid = False Then
                Else
                    Dim command As String

                    ' Rewrites every header column except nomor, so the key stays the same and the
                    ' items can be inserted again under it. The total and the TextBox4.Tag split
                    ' follow the same rules as the insert.
                    command = "update entry_credit_notes set credit_note_number = '" & MySqlHelper.EscapeString(TextBox1.Text) & "',type_transaction = '" & MySqlHelper.EscapeString(ComboBox9.Text) & "',credit_note_date = '" &
toSQLDate(DateTimePicker1.Value.Date) & "',received_no = '" & MySqlHelper.EscapeString(TextBox2.Text) & "',customer_code = '" & MySqlHelper.EscapeString(Label3.Text) & "',warehouse_code = '" & MySqlHelper.EscapeString(ComboBox2.Text) & "',deliveryman_code = '" & MySqlHelper.EscapeString(Label26.Text) & "',invoice_number = '" &
MySqlHelper.EscapeString(TextBox4.Text) & "',spv_code = '" & MySqlHelper.EscapeString(Label14.Text) & "',coordinator_code = '" & MySqlHelper.EscapeString(Label22.Text) & "',verificator_code = '" & MySqlHelper.EscapeString(Label23.Text) & "',collector_code = '" & MySqlHelper.EscapeString(Label12.Text) & "',asm_code = '" &
MySqlHelper.EscapeString(Label31.Text) & "',tm_code = '" & MySqlHelper.EscapeString(Label32.Text) & "',db_code = '" & MySqlHelper.EscapeString(Label33.Text) & "',twoinone_code = '" & MySqlHelper.EscapeString(Label21.Text) & "',pd_code = '" & MySqlHelper.EscapeString(Label36.Text) & "',canvas_code = '" & MySqlHelper.EscapeString(Label38.Text) & "',total =" &
Val(Replace(TextBox3.Text, ".", "")) & ",nomor_sales_order = '" & MySqlHelper.EscapeString(Split(TextBox4.Tag, "|")(0)) & "',no_order = '" & MySqlHelper.EscapeString(Split(TextBox4.Tag, "|")(1)) & "',kode_provinsi= '" & MySqlHelper.EscapeString(Label40.Text) & "',kode_kabupaten= '" & MySqlHelper.EscapeString(Label41.Text) & "',kode_kecamatan= '" & MySqlHelper.EscapeString(Label42.Text) & "',kode_desa= '" & MySqlHelper.EscapeString(Label43.Text) & "' where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"

                    execute_commandsql(command, "update", "")

                    command = "delete from entry_credit_notes_item where nomor = '" & MySqlHelper.EscapeString(Split(Me.Tag, "|")(1)) & "'"


                    ' Items are replaced by deleting all of them and then inserting them again. If
                    ' the delete does not report "done", Exit Select leaves the handler with the
                    ' header already updated, no items rewritten, nothing logged and the form left
                    ' open.
                    If execute_commandsql(command, "delete", "") = "done" Then

                    Else
                        Exit Select
                    End If

                    For x As Integer = 0 To ListView1.Items.Count - 1

                        If ListView1.Items(x).Tag = "" Then
                        Else
                            If Len(ListView1.Items(x).SubItems(ListView1.Items(x).SubItems.Count - 1).Text) = 0 Then
                            Else

                                If Not conn.State = ConnectionState.Open Then
                                    conn.Open()
                                End If

                                Dim cmd As MySqlCommand


                                cmd = New MySqlCommand("INSERT INTO entry_credit_notes_item (nomor,no_urut,product_code,product_name,vat,quantity,unit,unit_price,total,category) VALUES (@nomor,@no_urut,@product_code,@product_name,@vat,@quantity,@unit,@unit_price,@total,@category)", conn)

                                cmd.Parameters.Add("@nomor", MySqlDbType.VarChar, 50)
                                ' Reuses the existing key from Me.Tag, unlike the insert branch,
                                ' which uses a newly generated nomor.
                                cmd.Parameters("@nomor").Value = Split(Me.Tag, "|")(1)

                                cmd.Parameters.Add("@no_urut", MySqlDbType.Int16, 11)
                                cmd.Parameters("@no_urut").Value = x + 1

                                cmd.Parameters.Add("@product_code", MySqlDbType.VarChar, 30)
                                cmd.Parameters("@product_code").Value = ListView1.Items(x).Text

                                cmd.Parameters.Add("@product_name", MySqlDbType.VarChar, 50)
                                cmd.Parameters("@product_name").Value = ListView1.Items(x).SubItems(1).Text

                                cmd.Parameters.Add("@vat", MySqlDbType.VarChar, 10)
                                cmd.Parameters("@vat").Value = ListView1.Items(x).SubItems(2).Text

                                If ListView1.Items(x).SubItems(3).Text = "" Or Val(ListView1.Items(x).SubItems(3).Text) = 0 Then
                                    cmd.Parameters.Add("@quantity", MySqlDbType.Int16, 11)
                                    cmd.Parameters("@quantity").Value = "0"
                                Else
                                    cmd.Parameters.Add("@quantity", MySqlDbType.Int16, 11)
                                    cmd.Parameters("@quantity").Value = ListView1.Items(x).SubItems(3).Text
                                End If

                                cmd.Parameters.Add("@unit", MySqlDbType.VarChar, 30)
                                cmd.Parameters("@unit").Value = ListView1.Items(x).SubItems(4).Text

                                cmd.Parameters.Add("@unit_price", MySqlDbType.Decimal, 10)
                                cmd.Parameters("@unit_price").Value = Replace(ListView1.Items(x).SubItems(5).Text, ".", "")

                                cmd.Parameters.Add("@total", MySqlDbType.Decimal, 10)
                                cmd.Parameters("@total").Value = Replace(ListView1.Items(x).SubItems(6).Text, ".", "")

                                cmd.Parameters.Add("@category", MySqlDbType.VarChar, 30)
                                cmd.Parameters("@category").Value = ListView1.Items(x).Tag

                                cmd.ExecuteNonQuery()
                                conn.Close()
                            End If
                        End If
                    Next

                    ' Puts the form back into insert mode, so the next save after an edit creates
                    ' a new record.
                    button = 1
                    ' With no selected row the old data is logged empty.
                    logging("edit data entry credit note [" & TextBox1.Text & "," & Label3.Text & "] and Old data [" & If(ListView1.SelectedItems.Count > 0, ListView1.SelectedItems(0).Text, "") & "]")
                    If Split(Menu_Utama.ButtonItem13.Tag, "|")(0) = "0" Then
                        Me.Close()
                    End If
                    form_baru_lagi()
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Finds the highest number used by credit notes whose credit_note_number starts with
    ''' ComboBox2's text and a hyphen, and returns that text followed by the next number
    ''' zero-padded. Only the last five characters of each stored number are read.
    ''' </summary>
    Public Function format_nomor_urut()
        Dim command As String
        Dim temp_nomor As String = ""
        Dim temp_nomor_integer As Integer = 0
        Dim data_reader As MySqlDataReader

        ' conn2 must be closed when this is called, because opening a connection that is already
        ' open throws.
        conn2.Open()

        command = "select *from entry_credit_notes where credit_note_number like '" & MySqlHelper.EscapeString(ComboBox2.Text) & "-%'"

        Dim cmd As MySqlCommand
        cmd = New MySqlCommand(command, conn2)
        data_reader = cmd.ExecuteReader()

        While data_reader.Read

            ' Val of the last five characters. With "WH-00041" this reads 41, and the loop keeps
            ' the largest value found. If there are no matches the maximum stays 0, so the first
            ' number is 1.
            If Val(Microsoft.VisualBasic.Right(data_reader.GetString("credit_note_number"), 5)) > temp_nomor_integer Then
                temp_nomor_integer = Val(Microsoft.VisualBasic.Right(data_reader.GetString("credit_note_number"), 5))
            End If

        End While

        data_reader.Close()
        cmd.Dispose()
        conn2.Close()

        temp_nomor_integer = temp_nomor_integer + 1

        Dim nilai_nomor_urut As Integer = Len(Convert.ToString(temp_nomor_integer))

        ' Adds one "0" for each value from the digit count up to 5. For 42 (two digits) that is
        ' four zeros, giving "000042", so a result such as "WH-000042" has six digits, and its
        ' last five still read back as 42.
        For x As Integer = nilai_nomor_urut To 5
            temp_nomor = temp_nomor & "0"
        Next

        Return ComboBox2.Text & "-" & temp_nomor & Convert.ToString(temp_nomor_integer)
    End Function

    ''' <summary>
    ''' Lets through only the digits 0 to 9 and Backspace (Chr(8)). Any other key beeps and its
    ''' KeyChar is blanked so it is not typed.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) Then

            Beep()

            e.KeyChar = ""

        End If

    End Sub

    ''' <summary>
    ''' Builds a "year-month-day hour:minute:second" string for SQL by zero-padding each part to two
    ''' digits. The year is not padded. Hour 9 and minute 5 become "09:05". The callers pass .Date,
    ''' so the time part they get is always 00:00:00.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object

        Dim tahun As String = Year(dateInput)
        Dim bulan As String
        Dim hari As String
        Dim jam As String
        Dim menit As String
        Dim detik As String

        bulan = Month(dateInput)
        hari = Microsoft.VisualBasic.Day(dateInput)

        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)


        If Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If

        If Len(menit) = 1 Then
            menit = "0" & menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If

        If Len(detik) = 1 Then
            detik = "0" & detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If

        If Len(hari) = 1 Then
            hari = "0" & hari
        ElseIf Len(hari) = 0 Then
            hari = "00"
        End If

        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If


        ' The parts are joined as strings with fixed separators. The result does not depend on the
        ' machine's regional date settings.
        Return tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik

    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lays out the list columns again every time the form is resized.
    ''' </summary>
    Private Sub transaksi_entry_credit_notes_item_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    ''' <summary>
    ''' Returns persen percent of list_data.ListView1's width, rounded down by Int. For a width of
    ''' 650 and 25 percent, 162.5 becomes 162.
    ''' </summary>
    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Left-pads nilai with zeros. The loop runs from its length to 6, adding 7 minus the length
    ''' zeros, so "42" becomes "0000042". A value of 7 or more characters is returned unchanged.
    ''' </summary>
    Public Function cekcredit_note_number(ByVal nilai As String) As String
        Dim temp_nilai As Integer = Len(nilai)

        For x As Integer = temp_nilai To 6
            nilai = "0" & nilai
        Next


        Return nilai
    End Function

    Private Sub Button5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button5.KeyPress
        ' Tab on Button5 sends focus back to TextBox2.
        If e.KeyChar = ControlChars.Tab Then
            Me.TextBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus along the chain TextBox1, ComboBox9, DateTimePicker1, TextBox2 and then
    ''' TextBox4. TextBox1 and TextBox2 also refuse apostrophes with a beep.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.ComboBox9.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.DateTimePicker1.Focus()
        End If
    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

    End Sub

    ''' <summary>
    ''' The last step of the Enter chain, moving to TextBox4. Apostrophes are blocked here as in
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.TextBox4.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

End Class
