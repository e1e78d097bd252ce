' Stands in for DevComponents.DotNetBar.SuperTooltip, SuperTooltipInfo and Command: the tooltip keeps its
' header and body on the item (RibbonBar shows them on hover); Command raises Executed when its item is clicked.
Public Class SuperTooltip
    Inherits Component

    Public Sub SetSuperTooltip(item As BaseItem, info As SuperTooltipInfo)
        item.Tip = info
    End Sub
End Class

Public Class SuperTooltipInfo
    Friend ReadOnly Shown As String

    Public Sub New(headerText As String, footerText As String, bodyText As String, bodyImage As Image, footerImage As Image, color As eTooltipColor)
        Shown = (headerText & vbCrLf & bodyText).Trim()
    End Sub
End Class

Public Class Command
    Inherits Component

    Public Event Executed As EventHandler

    Public Sub New(container As IContainer)
        container.Add(Me)
    End Sub

    Public Property Name As String
    Public Property Visible As Boolean
    Public Property Checked As Boolean

    Friend Sub PerformExecute(sender As Object)
        RaiseEvent Executed(sender, EventArgs.Empty)
    End Sub
End Class
