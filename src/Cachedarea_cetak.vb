' Lets the Crystal Reports cache create and cache area_cetak reports. Through ICachedReport, the
' cache asks whether the report may be cached, for how long and under which key, and it calls
' CreateReport to get a fresh instance. Every property returns a fixed value, and its setter
' discards whatever is assigned.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel

<ToolboxBitmap(GetType(ExportOptions), "report.bmp")>  _
Public Class Cachedarea_cetak
    Inherits Component
    Implements ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        <DebuggerNonUserCode()>  _
        Get
            Return true
        End Get
        <DebuggerNonUserCode()>  _
        Set
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        <DebuggerNonUserCode()>  _
        Get
            Return false
        End Get
        <DebuggerNonUserCode()>  _
        Set
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        <DebuggerNonUserCode()>  _
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        <DebuggerNonUserCode()>  _
        Set
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a new area_cetak and gives it this component's Site, so the report sits in
    ''' the same container as its creator.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New area_cetak
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' Always returns Nothing, so no custom cache key is supplied for any request.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key = DirectCast(Nothing, String)
        Return key
    End Function
End Class
