' Stand-in for CrystalDecisions.Shared (Crystal Reports): only the types ZalneLia names.
Namespace CrystalDecisions.Shared

    Public Enum SortDirection
        DescendingOrder = 0
        AscendingOrder = 1
    End Enum

    ' The program stores a printer's RawKind number in it; DefaultPaperSize is only there
    ' because an Enum needs one member.
    Public Enum PaperSize
        DefaultPaperSize = 0
    End Enum

    ' Named only in GetType(ExportOptions) of the ToolboxBitmap attribute on the Cached* classes.
    Public Class ExportOptions
    End Class

    ' Parameter type of ICachedReport.GetCustomizedCacheKey.
    Public Class RequestContext
    End Class

End Namespace
