Option Explicit On
Imports MySql.Data.MySqlClient
Partial Public Class report_collection_analysis_back
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Runtime errors in this handler are skipped, so double-clicking never raises one.
        On Error Resume Next
        With ListView1
            If .Items.Count = 0 Then Exit Sub
            If .SelectedItems.Count = 0 Then Exit Sub
        End With
    End Sub
End Class
