' Tiny stand-in for the Scripting runtime (scrrun.dll COM interop): FileSystemObject with
' FileExists only, the one member ZalneLia calls. Define no other type in namespace Scripting:
' ten files import it next to System.IO, and a Scripting.File would clash with IO.File.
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

' scheme_bonus_year_tm.SaveNavigationSearchAndPrint.vb has "Imports Interop.Scripting" and uses nothing from it. Without this
' namespace that line is error BC30389 (System.dll has a Friend type Interop), and a namespace only
' exists in a DLL when a public type sits in it: this empty marker class is that type, nothing more.
Namespace Interop.Scripting

    Public NotInheritable Class InteropScriptingMarker
        Private Sub New()
        End Sub
    End Class

End Namespace
