''' <summary>
''' Sorts ListView rows by the text of one column (set as ListViewItemSorter in the ColumnClick handlers).
''' Amounts as FormatNumber writes them (e.g. "1.500.000") compare as numbers and dd/MM/yyyy dates as dates,
''' both read in the current culture as they were written; anything else compares as text.
''' </summary>
Public Class ListViewComparer
    Implements IComparer
    Private kolom As Integer
    Private urutan As SortOrder

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        kolom = column
        urutan = order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim a As String = teks(x), b As String = teks(y)
        Dim na, nb As Double, da, db As Date
        Dim hasil As Integer
        If Double.TryParse(a, Globalization.NumberStyles.Number, Nothing, na) AndAlso Double.TryParse(b, Globalization.NumberStyles.Number, Nothing, nb) Then
            hasil = na.CompareTo(nb)
        ElseIf Date.TryParseExact(a, "dd/MM/yyyy", Nothing, Globalization.DateTimeStyles.None, da) AndAlso Date.TryParseExact(b, "dd/MM/yyyy", Nothing, Globalization.DateTimeStyles.None, db) Then
            hasil = da.CompareTo(db)
        Else
            hasil = String.Compare(a, b)
        End If
        If urutan = SortOrder.Descending Then hasil = -hasil
        Return hasil
    End Function

    Private Function teks(ByVal item As ListViewItem) As String
        If kolom < item.SubItems.Count Then Return item.SubItems(kolom).Text
        Return ""
    End Function
End Class
