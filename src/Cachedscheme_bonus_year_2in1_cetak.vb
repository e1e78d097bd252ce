Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Drawing.Printing

''' <summary>
''' Toolbox icon is the report.bmp resource found through the ExportOptions type's assembly, so it
''' affects only the designer.
''' </summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class Cachedscheme_bonus_year_2in1_cetak
    Inherits Component
    Implements ICachedReport

    ' Implements the ICachedReport.IsCacheable property
    ' Returning True indicates that this class can be used as a cached report
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' The setter discards assignments, so this stays True whatever a caller sets.
            Return True
        End Get
        Set(value As Boolean)
            ' Do nothing
        End Set
    End Property

    ' Implements the ICachedReport.ShareDBLogonInfo property
    ' Returning False specifies that the Database Logon information is not shared across cache instances of the report
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' As with IsCacheable, writes are ignored and this is always False.
            Return False
        End Get
        Set(value As Boolean)
            ' Do nothing
        End Set
    End Property

    ' Implements the ICachedReport.CacheTimeOut property
    ' Returns the time before the report cache expires.
    ' The property determines the life time of the cache instance.
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Writes are ignored, so the lifetime can change only through the shared constant,
            ' which affects every report using it.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)
            ' Do nothing
        End Set
    End Property

    ' Implements the ICachedReport.CreateReport() function
    ' Create an instance of the actual report.
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call builds a new document and never hands back an earlier one.
        Dim report As scheme_bonus_year_2in1_cetak = New scheme_bonus_year_2in1_cetak()

        ' The report takes this component's container site, which is Nothing when the component is
        ' not sited.
        report.Site = Me.Site
        Return report
    End Function

    ' Implements the ICachedReport.GetCustomizedCacheKey(request) function
    ' A cached report instance is selected based on the return value of this function.
    ' If same value is returned for a particular RequestContext then same cache instance is used.
    ' Returning null will force to create a new report instance and is not added to the cache store.
    ' RequestContext instance provides access to the OAPS Request context
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' No code assigns the key, so every request gets Nothing whatever its context holds.
        Dim key As String = Nothing

        'NOTES:
        ' 1. This method can be removed if you do not need
        '    to control the cache keys. By removing this method you let
        '    the Cache Server automatically generate cache keys.
        ' 2. Random keys can be generated. This is useful in cases where a cached
        '    report is not to be shared. This can be done by returning Guid.NewGuid().toString().
        ' 3. This method will be called even for the very first time when there
        '    are no caches. So the request context will be always available to generate
        '    the required report. If a cached report is not found in the cache then
        '    ICachedReport.CreateReport() is called to create a new report instance.
        '
        Return key
    End Function
End Class
