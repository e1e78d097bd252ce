' Shows an image in PictureBox1 and switches between two views: stretched to the box's size at
' load time, or drawn at the image's own size with the box resized to fit. The normal and stretch
' buttons and a double-click on the picture all switch the mode, and only the button for the other
' mode is visible. Closing or disposing the form deletes a bitmap with a fixed name from the temp
' folder.
Imports System.IO

Public Class gambar_zoom
    Private path_temp As String
    Private ukuran_awal As Size
    Private Sub gambar_zoom_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        On Error Resume Next
        ' Runs from both Disposed and FormClosed, so a second attempt or a missing file is ignored
        ' by On Error Resume Next.
        File.Delete(path_temp & "\tataitem_foto.BMP")
    End Sub
    Private Sub gambar_zoom_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        File.Delete(path_temp & "\tataitem_foto.BMP")
    End Sub

    Private Sub gambar_zoom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        path_temp = System.IO.Path.GetTempPath
        ' Saved before any AutoSize change so stretch mode can restore the box's designer size.
        ukuran_awal = PictureBox1.Size
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Private Sub normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles normal.Click
        PictureBox1.Refresh()
        PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        stretch.Visible = True
        normal.Visible = False
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stretch.Click
        PictureBox1.Refresh()
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        ' AutoSize has grown or shrunk the box, so setting StretchImage alone would keep that
        ' size.
        PictureBox1.Size = ukuran_awal
        stretch.Visible = False
        normal.Visible = True
    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        ' Any mode other than AutoSize, including the StretchImage set at load, switches to
        ' AutoSize.
        Dim kondisi As Boolean = (PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize)
        If kondisi = True Then
            PictureBox1.Refresh()
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            PictureBox1.Size = ukuran_awal
            stretch.Visible = False
            normal.Visible = True
        ElseIf kondisi = False Then
            PictureBox1.Refresh()
            PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            stretch.Visible = True
            normal.Visible = False
        End If
    End Sub
End Class
