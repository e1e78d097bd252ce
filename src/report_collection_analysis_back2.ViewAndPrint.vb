' Builds an analysis query from the form's filters, shows its first page in ListView1 with a count
' query for paging, and prints by reusing that same query.
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
Partial Public Class report_collection_analysis_back2
    Inherits System.Windows.Forms.Form

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If Me.ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If Not Me.ListView1.SelectedItems.Count > 0 Then
            Exit Sub
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        commandsql_umum = sql_analisa(Me, ComboBox1.Text, ComboBox2.Text, TextBox3.Text, ComboBox3.SelectedIndex, TextBox1.Text, ToolStripComboBox1.Tag, Menu_Utama.ToolStripStatusLabel5.Tag, checking_date())
        ' Resets the paging window to the first page, so the navigation starts at offset 0.
        limit_awal = 0
        limit_akhir = interval
        ListView1.Items.Clear()
        ' Bukti Rekapitulasi Penjualan is only printed.
        If commandsql_umum = "" Or ComboBox1.Text = "Bukti Rekapitulasi Penjualan" Then Exit Sub
        ' Wrapping the query as a derived table makes the count cover the full result, not just
        ' one page.
        commandsql_umumqount = "select count(*) from (" & commandsql_umum & ") as t"
        ' With interval 50, this appends "limit 0,50".
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        If ComboBox1.Text = "Collection Achievement" Or ComboBox1.Text = "Rekap Collection" Then total_all()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Rebuilds the query first; for Bukti Rekapitulasi Penjualan this skips loading the list
        ' but still sets the query, so printing proceeds.
        Button1_Click(Nothing, Nothing)
        If commandsql_umum <> "" Then cetak_analisa(ComboBox1.Text, commandsql_umum)
    End Sub
End Class
