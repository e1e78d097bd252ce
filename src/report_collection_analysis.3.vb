Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar

Partial Public Class report_collection_analysis
    Inherits System.Windows.Forms.Form

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        ' An empty list or no selection ends the handler; nothing runs after these checks yet.
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
    End Sub

End Class
