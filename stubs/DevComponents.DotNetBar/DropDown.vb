' Helpers for the stand-in DevComponents.DotNetBar: text without markup, and the drop-down menu that
' ButtonItem.SubItems / ButtonX.SubItems open (nested as deep as the items go).
Friend Module DropDown
    Friend Function Plain(s As String) As String
        If s Is Nothing Then Return ""
        Return System.Text.RegularExpressions.Regex.Replace(s.Replace("<br/>", vbLf), "<[^>]*>", "").Trim()
    End Function

    Friend Function HasSubItems(b As ButtonItem) As Boolean
        If b Is Nothing Then Return False
        For Each it In b.SubItems
            If it.Visible Then Return True
        Next
        Return False
    End Function

    Friend Sub Open(items As BaseItem.ItemList, c As Control, p As Point)
        Dim menu As New ContextMenuStrip
        Fill(menu.Items, items)
        menu.Show(c, p)
    End Sub

    Private Sub Fill(target As ToolStripItemCollection, items As BaseItem.ItemList)
        For Each it In items
            If Not it.Visible Then Continue For
            Dim b = TryCast(it, ButtonItem)
            Dim m As New ToolStripMenuItem(Plain(it.Text), If(b Is Nothing, Nothing, b.Image))
            If b Is Nothing Then
                m.Enabled = False
            ElseIf HasSubItems(b) Then
                Fill(m.DropDownItems, b.SubItems)
            Else
                AddHandler m.Click, Sub() b.PerformClick()
            End If
            target.Add(m)
        Next
    End Sub
End Module
