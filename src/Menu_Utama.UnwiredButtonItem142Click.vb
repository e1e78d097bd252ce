' Adds a button click handler to the Menu_Utama form; when called, it does nothing.
Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

    Private Sub ButtonItem142_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
