Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
Partial Public Class report_collection_analysis_back2
    Inherits System.Windows.Forms.Form

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Runtime errors in this handler are skipped silently.
        On Error Resume Next
        If Me.ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        ' Double-clicking blank space can leave nothing selected; stop then.
        If Not Me.ListView1.SelectedItems.Count > 0 Then
            Exit Sub
        End If
    End Sub
End Class
