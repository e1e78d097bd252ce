' Tiny stand-in for the Scripting runtime (scrrun.dll COM interop): FileSystemObject with
' FileExists only, the one member ZalneLia calls. Define no other type in namespace Scripting:
' files import it next to System.IO, and a Scripting.File would clash with IO.File.
Namespace Scripting

    Public Class FileSystemObject
        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return System.IO.File.Exists(FileSpec)
        End Function
    End Class

    ' The COM class; the program assigns it to a FileSystemObject variable.
    Public Class FileSystemObjectClass
        Inherits FileSystemObject
    End Class

End Namespace
