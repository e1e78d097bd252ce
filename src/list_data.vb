''' <summary>
''' A pick-list form that returns the chosen ListView1 row to its caller. Double-clicking a row, or
''' pressing Enter on it, joins that row's cells with "|" into the public value field and closes the
''' form. Ctrl+F shows a search panel, and Enter in its text box runs a case-insensitive substring
''' search that selects the first matching row. TextBox33.Tag holds the row where the next search
''' starts, so repeated searches continue down the list. Column widths are percentages read from
''' ListView1.Tag and recomputed whenever the form is resized.
''' </summary>
Public Class list_data
    Public value As String = ""
    Private size_colom() As Integer
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView1.MouseDoubleClick
        ' Clearing value first means a double-click with no selection leaves value empty, and the
        ' form stays open.
        value = ""
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Column 0 is the item's own text and later columns are subitems; three cells A, B, C give
        ' "A|B|C", since no separator follows the last column.
        For B = 0 To ListView1.Columns.Count - 1
            If B = 0 Then
                value = ListView1.SelectedItems(0).Text
            Else
                value = value & ListView1.SelectedItems(0).SubItems(B).Text
            End If
            If B <> ListView1.Columns.Count - 1 Then value = value & "|"
        Next
        Me.Close()
    End Sub
    Private Sub list_data_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl+F arrives as character 6, and KeyPreview is turned off so the form stops
        ' intercepting keys typed into the search box.
        If e.KeyChar = Chr(27) Then 'Esc
            Me.Close()
        ElseIf e.KeyChar = Chr(6) Then 'ctrl + f
            Me.KeyPreview = False
            Panel3.Visible = True
            TextBox33.Focus()
            TextBox33.SelectAll()
        ElseIf e.KeyChar = Chr(13) Then
            ' Enter builds value the same way as a double-click. The form closes whether or not a
            ' row is selected, and without a selection value keeps its earlier content.
            If ListView1.Items.Count <> 0 Then
                If ListView1.SelectedItems.Count <> 0 Then
                    For i = 0 To ListView1.Columns.Count - 1
                        If i = 0 Then
                            value = ListView1.SelectedItems(0).Text
                        Else
                            value = value & ListView1.SelectedItems(0).SubItems(i).Text
                        End If
                        If i <> ListView1.Columns.Count - 1 Then value = value & "|"
                    Next
                    Me.Close()
                End If
            End If
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim Pencarian As Boolean = False
        If e.KeyChar = Chr(13) Then
            Cari_Click(Nothing, Nothing)
        End If
    End Sub
    Dim mulai_baris As Integer
    Private Sub Cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        Dim Pencarian As Boolean = False
        ' Val turns the stored Tag text into the starting row index.
        mulai_baris = Val(TextBox33.Tag)
        For baris = mulai_baris To ListView1.Items.Count - 1
            For J = 0 To ListView1.Columns.Count - 1
                If J = 0 Then
                    ' The search text is matched literally as a substring. LCase on both
                    ' sides makes the match case-insensitive.
                    If LCase(ListView1.Items(baris).Text).Contains(LCase(TextBox33.Text)) Then
                        ListView1.Items.Item(baris).Selected = True
                        ListView1.Focus()
                        Me.KeyPreview = True
                        Panel3.Visible = False
                        Pencarian = True
                        ' After a match on the last row the next search wraps to row 0; otherwise
                        ' it resumes one row below the match.
                        If baris = ListView1.Items.Count - 1 Then
                            TextBox33.Tag = "0"
                        Else
                            TextBox33.Tag = baris + 1
                        End If
                        ' This leaves only the column loop; Pencarian then ends the row loop. With
                        ' no match, Tag and the visible panel stay unchanged.
                        Exit For
                    End If
                Else
                    If LCase(ListView1.Items(baris).SubItems(J).Text).Contains(LCase(TextBox33.Text)) Then
                        ListView1.Items.Item(baris).Selected = True
                        ListView1.Focus()
                        Me.KeyPreview = True
                        Panel3.Visible = False
                        Pencarian = True
                        If baris = ListView1.Items.Count - 1 Then
                            TextBox33.Tag = "0"
                        Else
                            TextBox33.Tag = baris + 1
                        End If
                        Exit For
                    End If
                End If
            Next
            mulai_baris = 0
            If Pencarian = True Then Exit For
        Next
        mulai_baris = 0
    End Sub
    Private Sub list_data_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        For i = 0 To ListView1.Columns.Count - 1
            ' ListView1.Tag must hold one percentage per column, for example "20|50|30".
            ListView1.Columns(i).Width = pengaturan(Split(ListView1.Tag, "|")(i))
        Next
    End Sub
    Function pengaturan(ByVal persen As Integer) As Integer
        ' For example, a width of 400 and 25 percent give 100. Int drops any fraction.
        Return Int(ListView1.Width * persen / 100)
    End Function

    Private Sub list_data_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The first search starts at the top row.
        Me.TextBox33.Tag = "0"
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub TextBox33_TextChanged(sender As Object, e As EventArgs) Handles TextBox33.TextChanged

    End Sub
End Class
