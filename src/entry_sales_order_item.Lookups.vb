' Handles lookups and keyboard navigation on the sales order entry form: picking a canvas, a
' customer and a branch. Canvas codes come from the sales_canvas table in two ways: through a
' modal list_data dialog (Button7, also opened by typing "?" in ComboBox1), or through ComboBox1's
' own dropdown, which is refilled on each mouse press. Leaving ComboBox1 or TextBox2 checks the
' typed code through canvas_detail or customer_detail, and clears the fields when the lookup does
' not report success. Each query method opens and closes the shared conn connection itself. Enter
' moves focus along a fixed chain of fields, and an apostrophe is rejected with a beep.
Imports MySql.Data.MySqlClient
Partial Public Class entry_sales_order_item
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Holds ComboBox9's text as it was when ComboBox1 was pressed with the mouse.
    ''' </summary>
    Dim prubahan_combo As String
    ''' <summary>
    ''' Fills a list_data dialog with every canvas ordered by code, shows it modally, and copies the
    ''' chosen value into ComboBox1, its Tag and Label24.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Closing first keeps the later conn.Open from failing when the shared connection was left
        ' open.
        conn.Close()
        Dim cmd_canvas As MySqlCommand
        Dim str_canvas As String
        Dim hitung_canvas As Integer

        Dim dr_canvas As MySqlDataReader
        Dim list_canvas As New list_data
        list_canvas.Text = "Master Canvas"
        list_canvas.Label155.Text = "List Of Data"
        list_canvas.ListView1.Columns.Clear()
        list_canvas.ListView1.View = View.Details
        list_canvas.ListView1.GridLines = True
        list_canvas.ListView1.Scrollable = True
        list_canvas.ListView1.FullRowSelect = True

        list_canvas.ListView1.Columns.Add("Canvas code", pengaturan1(25), HorizontalAlignment.Left)
        list_canvas.ListView1.Columns.Add("Canvas name", pengaturan1(75), HorizontalAlignment.Left)
        list_canvas.ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        list_canvas.ListView1.Items.Clear()
        ' The Tag records the same 25 and 75 that are passed to pengaturan1 for the two column
        ' widths.
        list_canvas.ListView1.Tag = "25|75"
        conn.Open()
        str_canvas = "select *from sales_canvas order by canvas_code"
        cmd_canvas = New MySqlCommand(str_canvas, conn)
        dr_canvas = cmd_canvas.ExecuteReader
        Try
        hitung_canvas = 0
        Do While dr_canvas.Read
            item = list_canvas.ListView1.Items.Add(dr_canvas.GetString("canvas_code"))
            item.SubItems.Add(dr_canvas.GetString("canvas_name"))
            item.Tag = dr_canvas.GetString(0)
            list_canvas.ListView1.Items(hitung_canvas).Tag = dr_canvas.GetString("nomor")
            ' Rows are striped by index: 0, 2 and 4 get light blue, and 1, 3 and 5 get white.
            If hitung_canvas Mod 2 = 0 Then
                list_canvas.ListView1.Items(hitung_canvas).BackColor = Color.FromArgb(223, 237, 254)
            Else
                list_canvas.ListView1.Items(hitung_canvas).BackColor = Color.White
            End If
            hitung_canvas = hitung_canvas + 1
        Loop
        Finally
        ' Reader, command and connection are released even if reading throws, so the next query
        ' can reopen conn.
        dr_canvas.Close()
        cmd_canvas.Dispose()
        conn.Close()
        End Try
        ' The dialog opens with the first row selected; this is skipped on an empty table, since
        ' Items(0) would not exist.
        If list_canvas.ListView1.Items.Count <> 0 Then
            list_canvas.ListView1.Items(0).Selected = True
        End If
        list_canvas.ShowDialog()
        ' An empty value means nothing was chosen, so the fields keep their contents. Otherwise
        ' the value is split on "|": part 0 becomes the combo text, and part 1 goes to both the
        ' Tag and Label24.
        If list_canvas.value <> "" Then

            ComboBox1.Text = Split(list_canvas.value, "|")(0)
            ComboBox1.Tag = Split(list_canvas.value, "|")(1)
            Label24.Text = Split(list_canvas.value, "|")(1)
        End If
    End Sub
    ''' <summary>
    ''' "?" opens the canvas list, Enter moves to TextBox42, and an apostrophe beeps and is
    ''' swallowed so it never reaches the text.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = "?"c Then

            Call Button7_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Microsoft.VisualBasic.Chr(13) Then
            TextBox42.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub
    Private Sub Button11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button11.Click

        ' The tag names the calling form, and Label155.Tag carries the branch code from Label27;
        ' nothing is read back here after the dialog closes.
        customer_list.Tag = "entry_sales_order"
        customer_list.Label155.Tag = Label27.Text
        customer_list.ShowDialog()
    End Sub
    ''' <summary>
    ''' Left-pads with zeros to seven characters. For "42" the loop runs a = 2 to 6, five times,
    ''' giving "0000042". An empty string becomes "0000000", and input of seven or more characters
    ''' is returned unchanged.
    ''' </summary>
    Function cekno_order(ByVal nilai As String) As String
        For a As Integer = Len(nilai) To 6
            nilai = "0" & nilai
        Next
        Return nilai
    End Function
    ''' <summary>
    ''' Tab on Button10 jumps to Button3; on Button5 below, Tab jumps to TextBox1.
    ''' </summary>
    Private Sub Button10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button10.KeyPress
        If e.KeyChar = Chr(9) Then
            Button3.Focus()
        End If
    End Sub

    Private Sub Button5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button5.KeyPress
        If e.KeyChar = Chr(9) Then
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key scheme as ComboBox1: "?" opens the customer list, and Enter goes to
    ''' ComboBox2.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = "?"c Then

            Call Button11_Click(Nothing, Nothing)
            e.KeyChar = ""
        ElseIf e.KeyChar = Microsoft.VisualBasic.Chr(13) Then

            ComboBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' customer_detail returns a "|"-separated string whose field 0 is "1" on success. Fields 1 and
    ''' 2 are shown joined by "/", field 3 goes to Label18, field 5 is kept in the Tag, and fields 6
    ''' to 9 are rejoined with "|" into Label17.Tag. Any other result clears the code and all these
    ''' fields.
    ''' </summary>
    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        Dim ff As String
        ff = customer_detail(TextBox2.Text)
        If Split(ff, "|")(0) = "1" Then
            TextBox2.Tag = Split(ff, "|")(5)
            Label17.Text = Split(ff, "|")(1) & "/" & Split(ff, "|")(2)
            Label18.Text = Split(ff, "|")(3)
            Label17.Tag = Split(ff, "|")(6) & "|" & Split(ff, "|")(7) & "|" & Split(ff, "|")(8) & "|" & Split(ff, "|")(9)
        Else
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label17.Text = ""
            Label18.Text = ""
            Label17.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter walks focus from TextBox1 to DateTimePicker1, DateTimePicker2, then TextBox2; each
    ''' step also rejects an apostrophe.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.Chr(13) Then
            DateTimePicker1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.Chr(13) Then
            DateTimePicker2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.Chr(13) Then
            TextBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Validates the typed canvas code through canvas_detail, using the same "1" success flag; an
    ''' unknown code is erased together with Label24.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus
        Dim ff As String

        ff = canvas_detail(ComboBox1.Text)
        If Split(ff, "|")(0) = "1" Then
            Label24.Text = Split(ff, "|")(1)
        Else
            ComboBox1.Text = ""
            Label24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dropdown from sales_canvas on every mouse press, so newly added canvases appear
    ''' without reopening the form.
    ''' </summary>
    Private Sub ComboBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseDown
        Dim query As String
        prubahan_combo = ComboBox9.Text

        ComboBox1.Items.Clear()
        query = "select count(*) from sales_canvas "
        ' The count query runs first; when it reports zero, the list is left empty and no reader
        ' is opened.
        If Val(execute_commandsql(query, "count", "")) <> 0 Then
            Dim cmd As MySqlCommand
            Dim sql As String
            Dim reader As MySqlDataReader = Nothing
            ' conn is opened only when it is not already open, avoiding the exception Open raises
            ' on an open connection.
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            sql = "select *from sales_canvas order by canvas_code asc"
            cmd = New MySqlCommand(sql, conn)
            ComboBox1.Items.Clear()
            Try
            reader = cmd.ExecuteReader
            Do While reader.Read
                ComboBox1.Items.Add(reader.GetString("canvas_code"))
            Loop
            Finally
            ' reader starts as Nothing so the Finally block can tell whether ExecuteReader got far
            ' enough to need closing.
            If reader IsNot Nothing Then reader.Close()
            cmd.Dispose()
            conn.Close()
            End Try
        Else
            ComboBox1.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen branch in kode_branc and Label27, which Button11 later hands to the
    ''' customer list; an empty choice leaves both untouched.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim seleksi_cabang As New pilihan_cabang
        seleksi_cabang.ShowDialog()
        If seleksi_cabang.value_branc <> "" Then
            kode_branc = seleksi_cabang.value_branc
            Label27.Text = kode_branc
            seleksi_cabang.value_branc = ""
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

    End Sub
End Class
