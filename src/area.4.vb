Partial Public Class area
    Inherits System.Windows.Forms.Form

    Dim button As Byte
    Dim id As Integer
    Dim cek_valid As Boolean
    Dim limit_awal As Integer = 0
    Dim limit_akhir As Integer = 1
    Dim jumlah_record As Integer = 0
    Dim interval As Integer = 100
    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Private m_SortingColumn As ColumnHeader

    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function
End Class
