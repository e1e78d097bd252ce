Partial Public Class Menu_Utama
    Inherits Form

    Private path_temp As String = ""

    Public Sub New()
        ' This call is required by Windows Forms designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region "Dispose"
    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are only touched when disposing is true, not from finalization.
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally so the base form is still released even if disposing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region
End Class
