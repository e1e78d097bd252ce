''' <summary>
''' The file backup_data zips (AddFileToZip): its last write time and its part uri in the zip.
''' </summary>
Public Class ArchiveFile
    Public Modified As Nullable(Of DateTime)
    Public Uri As String = ""

    Public Sub New(ByVal path As String)
        Modified = IO.File.GetLastWriteTime(path)
    End Sub
End Class
