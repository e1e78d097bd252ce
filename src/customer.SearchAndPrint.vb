Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient

Partial Public Class customer
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX

#Region " EVENT ACTIVE --------------------------------"

#Region " --------------------------------CARI_KLIK "
    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim commandsql, tambah_query As String

        tambah_query = ""

        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        ' ListView.Clear removes the columns as well as the items, so the columns are rebuilt
        ' here.
        DataGrid_datafield()

        ' Tag 0 limits results to today's registrations. Any other value shows all dates.
        If ToolStripComboBox1.Tag = 0 Then
            ' "ADM" sees every branch. Any other branch code is limited to rows whose cabang
            ' equals it.
            If kode_branc = "ADM" Then
                tambah_query = " and date(registration_date) = DATE(NOW()) "
            Else
                tambah_query = " and date(registration_date) = DATE(NOW()) and cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
            End If

        Else
            If kode_branc = "ADM" Then
                tambah_query = " "
            Else
                tambah_query = " and cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
            End If
        End If


        Select Case ComboBox14.Text
            Case "Customer code"
                commandsql_umum = "select * from customer where customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & " order by registration_date desc, customer_code asc "
                ' limit_awal is the row offset and interval is the page size. For example, with
                ' interval 20 the first page is "limit 0,20" and rows 21 to 40 would be "limit
                ' 20,20".
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If

                ' The count query uses the same WHERE as the page query, so the total matches the
                ' rows being paged. The ORDER BY does not change the count.
                commandsql_umumqount = "select count(*) from customer where customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & " order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Customer name"
                commandsql_umum = "select * from customer where (customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & " order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If

                commandsql_umumqount = "select count(*) from customer where (customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & " order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Address"
                commandsql_umum = "select * from customer where (address1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or address2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & " order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If

                commandsql_umumqount = "select count(*) from customer where (address1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or address2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & " order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Location code"
                ' Location code is matched as a prefix only (no leading %), unlike the other
                ' search fields, which match anywhere in the value.
                commandsql_umum = "select * from customer where location_code like '" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & " order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then

                End If

                commandsql_umumqount = "select count(*) from customer where location_code like '" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & " order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")


            ' An unrecognised search field runs no query and leaves the list empty.
            Case Else

        End Select


        ' Runs after the queries, whatever their result.
        autorisasi_user()
    End Sub
#End Region

#Region " --------------------------------CETAK_KLIK "
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim commandsql, query_cetak, tambah_query, tambah_query_cetak As String
        Dim obj_form_cetak_sort As pilihan_cetak_sort_aja
        Dim sort_query As String


        query_cetak = ""
        tambah_query = ""
        tambah_query_cetak = ""
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        If ToolStripComboBox1.Tag = 0 Then
            If kode_branc = "ADM" Then
                tambah_query = " and date(registration_date) = DATE(NOW()) "
                ' The print filters use Crystal Reports record-selection syntax ({table.field}),
                ' not SQL, so they are built in parallel with tambah_query and must be edited
                ' together with it.
                tambah_query_cetak = " and date{customer.registration_date} = DATE(NOW()) "
            Else
                tambah_query = " and date(registration_date) = DATE(NOW()) and cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
                tambah_query_cetak = " and date{customer.registration_date} = DATE(NOW()) and {customer.cabang} =  '" & kode_branc & "'"
            End If

        Else
            If kode_branc = "ADM" Then
                tambah_query = " "
                tambah_query_cetak = " "
            Else
                tambah_query = " and cabang = '" & MySqlHelper.EscapeString(kode_branc) & "'"
                tambah_query_cetak = " and {customer.cabang} = '" & kode_branc & "'"
            End If
        End If

        Select Case ComboBox14.Text
            Case "Customer code"
                commandsql_umum = "select * from customer where customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & "  order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    ' In the Crystal formula the wildcard is * rather than %, and quotes are
                    ' doubled instead of escaped with MySqlHelper. query_cetak stays empty unless
                    ' the on-screen query returns "done".
                    query_cetak = "{customer.customer_code} like '*" & Replace(TextBox33.Text, "'", "''") & "*' " & tambah_query_cetak
                End If

                commandsql_umumqount = "select count(*) from customer where customer_code like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & "  order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Customer name"
                commandsql_umum = "select * from customer where (customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & "  order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    query_cetak = "({customer.customer_name_mr} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {customer.customer_name_mrs} like '*" & Replace(TextBox33.Text, "'", "''") & "*') " & tambah_query_cetak
                End If

                commandsql_umumqount = "select count(*) from customer where (customer_name_mr like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or customer_name_mrs like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & "  order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Address"
                commandsql_umum = "select * from customer where (address1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or address2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & "  order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    query_cetak = "({customer.address1} like '*" & Replace(TextBox33.Text, "'", "''") & "*' or {customer.address2} like '*" & Replace(TextBox33.Text, "'", "''") & "*') " & tambah_query_cetak
                End If

                commandsql_umumqount = "select count(*) from customer where (address1 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%' or address2 like '%" & MySqlHelper.EscapeString(TextBox33.Text) & "%') " & tambah_query & "  order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")

            Case "Location code"
                commandsql_umum = "select * from customer where location_code like '" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & "  order by registration_date desc, customer_code asc "
                commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
                If execute_commandsql(commandsql, "select", "") = "done" Then
                    ' Prefix match here as well, to mirror the SQL search.
                    query_cetak = "{customer.location_code} like '" & Replace(TextBox33.Text, "'", "''") & "*' " & tambah_query_cetak
                End If

                commandsql_umumqount = "select count(*) from customer where location_code like '" & MySqlHelper.EscapeString(TextBox33.Text) & "%' " & tambah_query & "  order by registration_date desc, customer_code asc "
                execute_commandsql(commandsql_umumqount, "navigasi", "")


            Case Else

        End Select

        autorisasi_user()

        obj_form_cetak_sort = New pilihan_cetak_sort_aja
        obj_form_cetak_sort.ComboBox1.Items.Clear()
        obj_form_cetak_sort.ComboBox1.Items.Add("Customer code")
        obj_form_cetak_sort.ComboBox1.Items.Add("Customer name")
        obj_form_cetak_sort.ComboBox1.Items.Add("Location code")
        obj_form_cetak_sort.ComboBox1.Items.Add("Reg. Date")
        obj_form_cetak_sort.ComboBox1.Text = "Location Code"
        obj_form_cetak_sort.ShowDialog()

        ' Nothing is printed when the sort dialog returns an empty value_sort_field.
        If Not obj_form_cetak_sort.value_sort_field = "" Then
            ' Default sort column, used if the chosen text matches none of the cases below.
            sort_query = "location_code"
            Select Case obj_form_cetak_sort.value_sort_field
                Case "Customer code"
                    sort_query = "customer_code"
                Case "Customer name"
                    ' Name sort uses only customer_name_mr, although the search also matches
                    ' customer_name_mrs.
                    sort_query = "customer_name_mr"
                Case "Location code"
                    sort_query = "location_code"
                Case "Reg. Date"
                    sort_query = "registration_date"
            End Select


            ' Tag is a pipe-delimited parameter list for form_cetak: title, report file, selection
            ' formula, 5, table, sort field, 1, sort option. Keep the field order when changing
            ' it.
            My.Forms.form_cetak.Tag = "Print Of Customer|" & App_Path() & "customer_cetak.rpt|" & query_cetak & "|5|customer|" & sort_query & "|1|" & obj_form_cetak_sort.value_sort_option
            My.Forms.form_cetak.ShowDialog()
        End If

    End Sub
#End Region

#Region "ButtonX1_Click"
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub
#End Region

#Region "Button1_Click"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        ' Clears the search text but does not rerun the search.
        TextBox33.Text = ""
    End Sub
#End Region

#Region "customer_SizeChanged"
    Private Sub customer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub
#End Region

#Region "ListView1_ColumnClick"
#Region "Objects for sorting the listview"
    Private m_SortingColumn As ColumnHeader
#End Region

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim new_sorting_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        Dim i As Integer


        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                ' The header text holds the current direction: "> " means ascending and "< " means
                ' descending. Clicking the same column again flips the direction.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If
            ' Removes the two-character marker from the previous header before a new one is added.
            ' This relies on every marked header starting with exactly two marker characters.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column

        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
        ' Sorted once: a sorter left on the list would re-sort the rows the next query adds, and their
        ' Tags are set by position.
        ListView1.ListViewItemSorter = Nothing
        ListView1.BackColor = System.Drawing.Color.White
        ' Stripes are reapplied after sorting because each item keeps its own BackColor when it
        ' moves.
        For i = 0 To ListView1.Items.Count - 1
            If (i Mod 2) = 0 Then
                ' Even rows are light blue and odd rows are white.
                ListView1.Items(i).BackColor = Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
            Else
                ListView1.Items(i).BackColor = System.Drawing.Color.White
            End If
        Next i
    End Sub
#End Region


#End Region

#Region " EVENT LODGIN --------------------------------"
#Region " --------------------------------TEXTBOX33_keydown "
    Private Sub TextBox33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        ' Enter runs the search. cari_Click does not use its arguments, so Nothing is passed.
        If e.KeyChar = Chr(13) Then
            cari_Click(Nothing, Nothing)
        End If

    End Sub
#End Region

#Region "ComboBox2_KeyPress"
    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            ComboBox3.Focus()
        End If
    End Sub
#End Region

#Region "ComboBox2_LostFocus"
    Private Sub ComboBox2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.LostFocus

        ' If the typed text is not one of the items, it reverts to the first item. An empty list
        ' skips the loop and keeps the text.
        For index_combobox_datafield As Integer = 0 To ComboBox2.Items.Count - 1

            If ComboBox2.Text = ComboBox2.Items(index_combobox_datafield).ToString Then
                Exit For
            Else
                If index_combobox_datafield = ComboBox2.Items.Count - 1 Then
                    ComboBox2.Text = ComboBox2.Items(0).ToString
                End If
            End If
        Next index_combobox_datafield
    End Sub
#End Region

#Region "ComboBox3_KeyPress"
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox17.Focus()
        End If
    End Sub
#End Region

#Region "ComboBox3_LostFocus"
    Private Sub ComboBox3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.LostFocus

        ' Same rule as ComboBox2: text not in the list reverts to the first item.
        For index_combobox_datafield As Integer = 0 To ComboBox3.Items.Count - 1

            If ComboBox3.Text = ComboBox3.Items(index_combobox_datafield).ToString Then
                Exit For
            Else
                If index_combobox_datafield = ComboBox3.Items.Count - 1 Then
                    ComboBox3.Text = ComboBox3.Items(0).ToString
                End If
            End If
        Next index_combobox_datafield
    End Sub
#End Region

#Region " Time to SQL Date"
    ''' <summary>
    ''' Builds a "yyyy-MM-dd HH:mm:ss" string. For example, month 3, day 5, 9:07:03 gives "-03-05
    ''' 09:07:03" after the year. Only the year is left unpadded.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput As Object) As Object
        Dim yearStr, dayStr, monthStr, hourStr, minStr, secStr As String
        yearStr = Year(dateInput)
        monthStr = Month(dateInput)
        dayStr = Microsoft.VisualBasic.Day(dateInput)
        hourStr = Hour(dateInput)
        minStr = Minute(dateInput)
        secStr = Second(dateInput)

        If Len(hourStr) = 1 Then
            hourStr = "0" & hourStr
        ElseIf Len(hourStr) = 0 Then
            hourStr = "00"
        End If

        If Len(minStr) = 1 Then
            minStr = "0" & minStr
        ElseIf Len(minStr) = 0 Then
            minStr = "00"
        End If

        If Len(secStr) = 1 Then
            secStr = "0" & secStr
        ElseIf Len(secStr) = 0 Then
            secStr = "00"
        End If

        If Len(dayStr) = 1 Then
            dayStr = "0" & dayStr
        ElseIf Len(dayStr) = 0 Then
            dayStr = "00"
        End If

        If Len(monthStr) = 1 Then
            monthStr = "0" & monthStr
        ElseIf Len(monthStr) = 0 Then
            monthStr = "00"
        End If

        toSQLDate = yearStr + "-" + monthStr + "-" + dayStr + " " + hourStr + ":" + minStr + ":" + secStr

        Return toSQLDate
    End Function
#End Region

#End Region

End Class
