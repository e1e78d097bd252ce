''' <summary>
''' "Please wait" window for long jobs. It is shown without blocking the caller and painted at once. It
''' lives on the caller's thread: Mono's WinForms races when a second thread runs its own message loop
''' beside the caller's (seen as "Collection was modified" in its X11 driver, which ends the program), so
''' the window keeps what it painted while the caller is busy and is repainted when the caller pumps messages.
''' </summary>
Public Class Class_splash
    Private layar As Form

    Public Sub ShowWaitScreen(ByVal text As String)
        If layar IsNot Nothing Then Exit Sub
        layar = New Form With {.FormBorderStyle = FormBorderStyle.FixedSingle, .ControlBox = False, .ShowInTaskbar = False,
                               .StartPosition = FormStartPosition.CenterScreen, .TopMost = True, .Size = New Size(260, 90), .Text = ""}
        layar.Controls.Add(New Label With {.Text = text, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                           .Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)})
        layar.Show()
        layar.Refresh()
    End Sub

    Public Sub CloseWaitScreen()
        If layar Is Nothing Then Exit Sub
        layar.Close()
        layar.Dispose()
        layar = Nothing
    End Sub
End Class
