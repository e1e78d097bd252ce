' Stands in for DevComponents.DotNetBar.RibbonControl, RibbonPanel and RibbonBar: a 26 px strip of the
' visible tabs above the chosen tab's panel; each bar shows its visible items as large buttons
' (image above text) with its Text as caption; a click raises the item's Click or opens its SubItems.
Public Class RibbonControl
    Inherits Control

    Private Const StripHeight As Integer = 26
    Private _expanded As Boolean = True
    Private fullHeight As Integer
    Private current As RibbonTabItem

    Public Sub New()
        Items = New BaseItem.ItemList(Me)
        DoubleBuffered = True
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property Items As BaseItem.ItemList
    Public ReadOnly Property BackgroundStyle As New BaseItem.StyleSettings
    Public ReadOnly Property SystemText As New SystemTexts
    Public Property Style As eDotNetBarStyle
    Public Property CategorizeMode As eCategorizeMode
    Public Property KeyTipsFont As Font
    Public Property TabGroupHeight As Integer

    ' False collapses the ribbon to its tab strip.
    Public Property Expanded As Boolean
        Get
            Return _expanded
        End Get
        Set(value As Boolean)
            If value = _expanded Then Return
            _expanded = value
            If value Then
                Height = fullHeight
            Else
                fullHeight = Height
                Height = StripHeight
            End If
            ShowSelectedTab()
        End Set
    End Property

    Public Overrides ReadOnly Property DisplayRectangle As Rectangle
        Get
            Return New Rectangle(0, StripHeight, Width, Math.Max(0, Height - StripHeight))
        End Get
    End Property

    ' The tabs shown, with their place on the strip.
    Private Function TabBoxes() As List(Of KeyValuePair(Of RibbonTabItem, Rectangle))
        Dim boxes As New List(Of KeyValuePair(Of RibbonTabItem, Rectangle))
        Dim x = 4
        For Each it In Items
            Dim t = TryCast(it, RibbonTabItem)
            If t Is Nothing OrElse Not t.Visible OrElse t.Panel Is Nothing Then Continue For
            Dim w = TextRenderer.MeasureText(Plain(t.Text), Font).Width + 20
            boxes.Add(New KeyValuePair(Of RibbonTabItem, Rectangle)(t, New Rectangle(x, 3, w, StripHeight - 3)))
            x += w + 1
        Next
        Return boxes
    End Function

    ' Shows the panel of the first checked visible tab (or of the first visible tab) and hides the others.
    Friend Sub ShowSelectedTab()
        Dim boxes = TabBoxes()
        current = Nothing
        For Each b In boxes
            If b.Key.IsChecked Then current = b.Key : Exit For
        Next
        If current Is Nothing AndAlso boxes.Count > 0 Then current = boxes(0).Key
        For Each c As Control In Controls
            c.Visible = current IsNot Nothing AndAlso c Is current.Panel
        Next
        Invalidate()
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ShowSelectedTab()
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        For Each b In TabBoxes()
            If b.Value.Contains(e.Location) Then
                For Each it In Items
                    If TypeOf it Is RibbonTabItem Then DirectCast(it, RibbonTabItem).IsChecked = it Is b.Key
                Next
                ShowSelectedTab()
            End If
        Next
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each b In TabBoxes()
            Dim r = b.Value
            If b.Key Is current Then
                e.Graphics.FillRectangle(New SolidBrush(b.Key.Panel.BackColor), r)
                e.Graphics.DrawLines(SystemPens.ControlDark, {New Point(r.Left, r.Bottom), New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(r.Right, r.Bottom)})
            End If
            TextRenderer.DrawText(e.Graphics, Plain(b.Key.Text), Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        Next
    End Sub

    Public Class SystemTexts
        Public Property MaximizeRibbonText As String
        Public Property MinimizeRibbonText As String
        Public Property QatAddItemText As String
        Public Property QatCustomizeMenuLabel As String
        Public Property QatCustomizeText As String
        Public Property QatDialogAddButton As String
        Public Property QatDialogCancelButton As String
        Public Property QatDialogCaption As String
        Public Property QatDialogCategoriesLabel As String
        Public Property QatDialogOkButton As String
        Public Property QatDialogPlacementCheckbox As String
        Public Property QatDialogRemoveButton As String
        Public Property QatPlaceAboveRibbonText As String
        Public Property QatPlaceBelowRibbonText As String
        Public Property QatRemoveItemText As String
    End Class
End Class

Public Class RibbonPanel
    Inherits Panel

    Public Property ColorSchemeStyle As eDotNetBarStyle
    Public ReadOnly Property Style As New BaseItem.StyleSettings
    Public ReadOnly Property StyleMouseDown As New BaseItem.StyleSettings
    Public ReadOnly Property StyleMouseOver As New BaseItem.StyleSettings

    Public Property CanvasColor As Color
        Get
            Return BackColor
        End Get
        Set(value As Color)
            BackColor = value
        End Set
    End Property
End Class

Public Class RibbonBar
    Inherits Control

    Private Const CaptionHeight As Integer = 16
    Private ReadOnly shown As New List(Of BaseItem)
    Private ReadOnly boxes As New List(Of Rectangle)
    Private hot As Integer = -1
    Private tips As ToolTip

    Public Sub New()
        Items = New BaseItem.ItemList(Me)
        DoubleBuffered = True
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property Items As BaseItem.ItemList
    Public Property AutoOverflowEnabled As Boolean
    Public Property ContainerControlProcessDialogKey As Boolean
    Public Property Style As eDotNetBarStyle
    Public ReadOnly Property BackgroundStyle As New BaseItem.StyleSettings
    Public ReadOnly Property BackgroundMouseOverStyle As New BaseItem.StyleSettings
    Public ReadOnly Property TitleStyle As New BaseItem.StyleSettings
    Public ReadOnly Property TitleStyleMouseOver As New BaseItem.StyleSettings

    ' Narrowest width for a text on at most two lines (split at a space).
    Private Function TextWidth(s As String) As Integer
        Dim best = TextRenderer.MeasureText(s, Font).Width
        For i = 1 To s.Length - 2
            If s(i) = " "c Then best = Math.Min(best, Math.Max(TextRenderer.MeasureText(s.Substring(0, i), Font).Width, TextRenderer.MeasureText(s.Substring(i + 1), Font).Width))
        Next
        Return best
    End Function

    ' Places the visible items side by side and fits the bar's width to them and to its caption.
    Friend Sub Relayout()
        shown.Clear()
        boxes.Clear()
        hot = -1
        Dim x = 3
        For Each it In Items
            If Not it.Visible Then Continue For
            Dim w = TextWidth(Plain(it.Text)) + 6
            If TypeOf it Is ButtonItem Then w = Math.Max(w, 36)
            shown.Add(it)
            boxes.Add(New Rectangle(x, 2, w, Math.Max(0, Height - CaptionHeight - 4)))
            x += w + 1
        Next
        Dim want = Math.Max(x + 1, TextRenderer.MeasureText(Text, Font).Width + 10)
        If Width <> want Then Width = want
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        Relayout()
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Relayout()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g = e.Graphics
        Dim capTop = Height - CaptionHeight
        g.FillRectangle(SystemBrushes.ControlLight, 1, capTop, Width - 2, CaptionHeight - 1)
        g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        TextRenderer.DrawText(g, Text, Font, New Rectangle(0, capTop, Width, CaptionHeight), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        For i = 0 To shown.Count - 1
            Dim b = TryCast(shown(i), ButtonItem), r = boxes(i), y = r.Top + 3
            If i = hot Then
                g.FillRectangle(Brushes.LightYellow, r)
                g.DrawRectangle(Pens.Orange, r)
            End If
            If b IsNot Nothing AndAlso b.Image IsNot Nothing Then
                Dim s = If(b.ImageFixedSize.IsEmpty, New Size(Math.Min(b.Image.Width, 32), Math.Min(b.Image.Height, 32)), b.ImageFixedSize)
                g.DrawImage(b.Image, r.Left + (r.Width - s.Width) \ 2, y, s.Width, s.Height)
                y += s.Height + 2
            End If
            Dim t = Plain(shown(i).Text) & If(HasSubItems(b), " ▾", "")
            TextRenderer.DrawText(g, t, Font, New Rectangle(r.Left, y, r.Width, r.Bottom - y), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
        Next
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim i = boxes.FindIndex(Function(r) r.Contains(e.Location))
        If i >= 0 AndAlso Not TypeOf shown(i) Is ButtonItem Then i = -1
        If i = hot Then Return
        hot = i
        Invalidate()
        HideTip()
        If i >= 0 AndAlso shown(i).Tip IsNot Nothing Then
            If tips Is Nothing Then tips = New ToolTip
            tips.Show(shown(i).Tip.Shown, Me, boxes(i).Left, Height + 2, 3000)
        End If
    End Sub

    Private Sub HideTip()
        If tips IsNot Nothing Then tips.Hide(Me)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        HideTip()
        hot = -1
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Dim i = boxes.FindIndex(Function(r) r.Contains(e.Location))
        Dim b = If(i >= 0, TryCast(shown(i), ButtonItem), Nothing)
        If b Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        HideTip()
        If HasSubItems(b) Then
            Open(b.SubItems, Me, New Point(boxes(i).Left, Height))
        Else
            b.PerformClick()
        End If
    End Sub
End Class
