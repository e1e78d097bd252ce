Imports MySql.Data.MySqlClient
Public Class pilihan_cabang
    ''' <summary>
    ''' kode_cabang of the branch chosen in ComboBox1; stays empty if the dialog closes without OK.
    ''' </summary>
    Public value_branc As String = ""
    Private kode As New List(Of String)

    Private Sub pilihan_cabang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        ComboBox1.Items.Clear()
        kode.Clear()
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand("select kode_cabang,nama_cabang from master_cabang order by nama_cabang", conn2)
        dr = cmd.ExecuteReader
        Do While dr.Read
            kode.Add(dr.GetString("kode_cabang"))
            ComboBox1.Items.Add(dr.GetString("nama_cabang"))
        Loop
        dr.Close()
        cmd.Dispose()
        conn2.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        value_branc = kode(ComboBox1.SelectedIndex)
        Me.Close()
    End Sub
End Class
