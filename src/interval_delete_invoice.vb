''' <summary>
''' Lets the user pick one date, stores the picker's value as text in the public field
''' hasil_interval_delete_invoice, and closes. The caller reads that field afterwards; it stays
''' empty if the form closes without OK.
''' </summary>
Public Class interval_delete_invoice
    Public hasil_interval_delete_invoice As String = ""
    Private Sub interval_kwitansi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '=============== SetDateTimePicke===================
        Dim TglDiubah As Date
        DateTimePicker2.Value = Now
        DateTimePicker2.Visible = True
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        '=============== END SetDateTimePicke===================
    End Sub
    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' Implicit Date-to-String conversion uses the current culture's format, not the picker's
        ' dd/MM/yyyy display, and keeps the time of day.
        hasil_interval_delete_invoice = DateTimePicker2.Value
        Me.Close()
    End Sub

End Class
