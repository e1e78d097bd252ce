Partial Public Class process_actual_of_sales_posting
    Inherits System.Windows.Forms.Form

    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click, next1.Click, last1.Click
        If sender Is previous1 Then limit_awal = Math.Max(0, limit_awal - interval)
        If sender Is next1 Then limit_awal = limit_awal + interval
        If sender Is last1 Then limit_awal = ((jumlah_record - 1) \ interval) * interval
        limit_akhir = Math.Min(limit_awal + interval, jumlah_record)
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Reject sets status 2 and Cancel status 3 on the checked orders; nothing else is written.
    ''' </summary>
    Private Sub reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reject.Click, cancel1.Click
        If ListView1.CheckedItems.Count = 0 Then Exit Sub
        Dim status As String = If(sender Is reject, "2", "3")
        Dim nomor As String = ""
        Dim splash As New Class_splash
        splash.ShowWaitScreen("Please Wait ")
        conn.Close()
        If konek_database() Then
            conn.Open()
            For Each baris As ListViewItem In ListView1.CheckedItems
                jalankan_sql("update entry_actual_of_sales set status_actual_of_sales = @k0 where nomor_sales_order = @k1", status, baris.SubItems(ListView1.Columns.Count - 1).Text)
                nomor = nomor & " " & baris.Text
            Next
            conn.Close()
        End If
        logging(If(status = "2", "reject", "cancel") & " for data process actual of sales posting [" & nomor & "]")
        refreshall()
        splash.CloseWaitScreen()
    End Sub

    ''' <summary>
    ''' A row Yes would pass over (no warehouse code or delivery date, or neither a due nor a veri
    ''' date) cannot be checked.
    ''' </summary>
    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        If e.Item.Checked = False Then Exit Sub
        If pengecekan_warehouse(e.Item.Index) = False Or (e.Item.SubItems(7).Text = "00/00/0000" And e.Item.SubItems(8).Text = "00/00/0000") Then
            MsgBox("Please check warehouse code, delidate, duedate, veridate", MsgBoxStyle.Information, "Information")
            e.Item.Checked = False
        End If
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim urutan As SortOrder = SortOrder.Ascending
        If m_SortingColumn IsNot Nothing Then
            If m_SortingColumn Is ListView1.Columns(e.Column) And m_SortingColumn.Text.StartsWith("> ") Then urutan = SortOrder.Descending
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = ListView1.Columns(e.Column)
        m_SortingColumn.Text = If(urutan = SortOrder.Ascending, "> ", "< ") & m_SortingColumn.Text
        ListView1.ListViewItemSorter = New ListViewComparer(e.Column, urutan)
        ListView1.Sort()
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).BackColor = If(i Mod 2 = 0, Color.FromArgb(223, 237, 254), Color.White)
        Next
    End Sub

    Private Sub process_actual_of_sales_posting_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
