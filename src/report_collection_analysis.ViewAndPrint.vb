' Builds the analysis query from the form's filters, shows its first page with a total count, and
' prints it; commandsql_umum, limit_awal and limit_akhir keep the query and page window between
' calls.
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar

Partial Public Class report_collection_analysis
    Inherits System.Windows.Forms.Form

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        commandsql_umum = sql_analisa(Me, ComboBox1.Text, ComboBox2.Text, TextBox3.Text, ComboBox3.SelectedIndex, TextBox1.Text, ToolStripComboBox1.Tag, kode_branc, checking_date())
        ' The lock (Button4) takes the rows shown for this branch.
        ComboBox5.Tag = kode_branc
        limit_awal = 0
        limit_akhir = interval
        ListView1.Items.Clear()
        ' Bukti Rekapitulasi Penjualan is only printed.
        If commandsql_umum = "" Or ComboBox1.Text = "Bukti Rekapitulasi Penjualan" Then Exit Sub
        ' Wrapping the full query as a derived table counts every matching row, not just the rows
        ' on the shown page.
        commandsql_umumqount = "select count(*) from (" & commandsql_umum & ") as t"
        ' MySQL limit takes offset then count, so with interval 50 this loads rows 1 to 50.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        If ComboBox1.Text = "Collection Achievement" Or ComboBox1.Text = "Rekap Collection" Then total_all()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button1_Click(Nothing, Nothing)
        ' Button1 has just rebuilt the query, so printing uses the current filters, including the
        ' print-only report.
        If commandsql_umum <> "" Then cetak_analisa(ComboBox1.Text, commandsql_umum)
    End Sub
End Class
