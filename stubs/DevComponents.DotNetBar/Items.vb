' Stands in for DevComponents.DotNetBar.BaseItem, ButtonItem, LabelItem, TextBoxItem and RibbonTabItem:
' plain components whose Text, Image, Visible and Tag are stored as set; the control that holds an item
' (RibbonBar, RibbonControl) reads them when it lays out and paints, and is told when one changes.
Public Class BaseItem
    Inherits Component

    Private _text As String = ""
    Private _visible As Boolean = True
    Friend Owner As Object
    Friend Tip As SuperTooltipInfo

    Public Property Name As String
    Public Property Tag As Object

    Public Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
            Changed()
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            _visible = value
            Changed()
        End Set
    End Property

    Friend Sub Changed()
        If TypeOf Owner Is RibbonBar Then DirectCast(Owner, RibbonBar).Relayout()
        If TypeOf Owner Is RibbonControl Then DirectCast(Owner, RibbonControl).ShowSelectedTab()
    End Sub

    ' The Items / SubItems collections: adding an item makes its holder the item's Owner.
    Public Class ItemList
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)
        Private ReadOnly holder As Object

        Friend Sub New(holder As Object)
            Me.holder = holder
        End Sub

        Public Sub AddRange(items As BaseItem())
            For Each it In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            item.Owner = holder
            MyBase.InsertItem(index, item)
            item.Changed()
        End Sub
    End Class

    ' Style objects the designers fill in; only TabControlPanel paints with its colours.
    Public Class StyleSettings
        Public Property [Class] As String
        Public Property CornerType As eCornerType
        Public ReadOnly Property BackColor1 As New ColorSetting
        Public ReadOnly Property BackColor2 As New ColorSetting
        Public ReadOnly Property BorderColor As New ColorSetting
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property GradientAngle As Integer
    End Class

    Public Class ColorSetting
        Public Property Color As Color
    End Class
End Class

Public Class ButtonItem
    Inherits BaseItem

    Private _image As Image

    Public Event Click As EventHandler

    Public Sub New()
        SubItems = New ItemList(Me)
    End Sub

    Public ReadOnly Property SubItems As ItemList
    Public Property ImageFixedSize As Size
    Public Property ImagePosition As eImagePosition
    Public Property SubItemsExpandWidth As Integer
    Public Property Command As Command
    Public Property ButtonStyle As eButtonStyle
    Public Property PopupFont As Font
    Public Property GlobalItem As Boolean

    Public Property Image As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            _image = value
            Changed()
        End Set
    End Property

    Friend Sub PerformClick()
        RaiseEvent Click(Me, EventArgs.Empty)
        If Command IsNot Nothing Then Command.PerformExecute(Me)
    End Sub
End Class

Public Class LabelItem
    Inherits BaseItem
End Class

Public Class TextBoxItem
    Inherits BaseItem
    Public Property TextAlign As HorizontalAlignment
    Public Property WatermarkColor As Color
End Class

Public Class RibbonTabItem
    Inherits BaseItem

    Private _panel As RibbonPanel
    Friend IsChecked As Boolean

    Public Property SplitButton As Boolean

    Public Property Panel As RibbonPanel
        Get
            Return _panel
        End Get
        Set(value As RibbonPanel)
            _panel = value
            Changed()
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return IsChecked
        End Get
        Set(value As Boolean)
            IsChecked = value
            Changed()
        End Set
    End Property
End Class
