''' <summary>
''' "Please wait" window for long jobs. It runs on its own thread with its own message loop, so it shows
''' without blocking the caller and keeps painting while the caller's thread is busy.
''' </summary>
Public Class Class_splash
    Private layar As Form

    Public Sub ShowWaitScreen(ByVal text As String)
        If layar IsNot Nothing Then Exit Sub
        Dim siap As New Threading.ManualResetEvent(False)
        Dim th As New Threading.Thread(
            Sub()
                Dim frm As New Form With {.FormBorderStyle = FormBorderStyle.FixedSingle, .ControlBox = False, .ShowInTaskbar = False,
                                          .StartPosition = FormStartPosition.CenterScreen, .TopMost = True, .Size = New Size(260, 90), .Text = ""}
                frm.Controls.Add(New Label With {.Text = text, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                                 .Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)})
                AddHandler frm.Shown, Sub() siap.Set()
                layar = frm
                Application.Run(frm)
            End Sub)
        th.IsBackground = True
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start()
        siap.WaitOne(5000)
    End Sub

    Public Sub CloseWaitScreen()
        If layar Is Nothing Then Exit Sub
        Try
            layar.Invoke(New MethodInvoker(AddressOf layar.Close))
        Catch
        End Try
        layar = Nothing
    End Sub
End Class
