' Stands in for DevComponents.DotNetBar.ButtonX: an ordinary Button that shows its Text without markup
' (<br/> is a line break), its Image (scaled to ImageFixedSize when set) beside the text, and opens a
' drop-down of its SubItems when clicked.
Public Class ButtonX
    Inherits Button

    Private _image As Image
    Private _fixedSize As Size

    Public Sub New()
        SubItems = New BaseItem.ItemList(Me)
        TextImageRelation = TextImageRelation.ImageBeforeText
    End Sub

    Public ReadOnly Property SubItems As BaseItem.ItemList
    Public Property ColorTable As eButtonColor

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = Plain(value)
        End Set
    End Property

    Public Shadows Property Image As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            _image = value
            ShowImage()
        End Set
    End Property

    Public Property ImageFixedSize As Size
        Get
            Return _fixedSize
        End Get
        Set(value As Size)
            _fixedSize = value
            ShowImage()
        End Set
    End Property

    Private Sub ShowImage()
        MyBase.Image = If(_image Is Nothing OrElse _fixedSize.IsEmpty, _image, New Bitmap(_image, _fixedSize))
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If SubItems.Count > 0 Then Open(SubItems, Me, New Point(0, Height))
    End Sub
End Class
