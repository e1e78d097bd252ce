' Stands in for DevComponents.DotNetBar.TabControl, TabControlPanel and TabItem: a 26 px strip with the
' tab's Text above the attached panel, which fills the rest and holds the controls added to it.
Public Class TabControl
    Inherits Control
    Implements ISupportInitialize

    Private Const StripHeight As Integer = 26

    Public Sub New()
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property Tabs As New List(Of TabItem)
    Public Property CanReorderTabs As Boolean
    Public Property SelectedTabFont As Font
    Public Property SelectedTabIndex As Integer
    Public Property TabLayoutType As eTabLayoutType

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        Invalidate()
    End Sub

    Public Overrides ReadOnly Property DisplayRectangle As Rectangle
        Get
            Return New Rectangle(0, StripHeight, Width, Math.Max(0, Height - StripHeight))
        End Get
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim x = 2
        For i = 0 To Tabs.Count - 1
            Dim f = If(i = SelectedTabIndex AndAlso SelectedTabFont IsNot Nothing, SelectedTabFont, Font)
            Dim r As New Rectangle(x, 3, TextRenderer.MeasureText(Tabs(i).Text, f).Width + 20, StripHeight - 3)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
            TextRenderer.DrawText(e.Graphics, Tabs(i).Text, f, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            x = r.Right + 2
        Next
    End Sub
End Class

Public Class TabControlPanel
    Inherits Panel

    Public Property TabItem As TabItem
    Public ReadOnly Property Style As New BaseItem.StyleSettings

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        Dim c1 = Style.BackColor1.Color, c2 = Style.BackColor2.Color
        If c1.IsEmpty OrElse Width = 0 OrElse Height = 0 Then
            MyBase.OnPaintBackground(e)
            Return
        End If
        Using br As New Drawing2D.LinearGradientBrush(ClientRectangle, c1, If(c2.IsEmpty, c1, c2), Style.GradientAngle)
            e.Graphics.FillRectangle(br, ClientRectangle)
        End Using
        If Not Style.BorderColor.Color.IsEmpty Then
            Using p As New Pen(Style.BorderColor.Color)
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End If
    End Sub
End Class

Public Class TabItem
    Inherits Component

    Public Sub New(container As IContainer)
        container.Add(Me)
    End Sub

    Public Property AttachedControl As Control
    Public Property Name As String
    Public Property Text As String
End Class
