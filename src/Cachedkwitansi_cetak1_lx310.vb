Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.Drawing
Imports System.ComponentModel

    
''' <summary>
''' Supplies the kwitansi_cetak1_lx310 report to the Crystal Reports engine through ICachedReport,
''' so a report source can ask this component for report instances that the engine may cache.
''' CreateReport builds a fresh kwitansi_cetak1_lx310 on each call and gives it this component's
''' Site, or Nothing when the component is not sited. Every property getter returns a fixed value:
''' cacheable, no shared database logon, and the library's default timeout. Every setter is empty,
''' so assignments are silently dropped. GetCustomizedCacheKey returns Nothing, which leaves the
''' engine to build its own key for each request.
''' </summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class Cachedkwitansi_cetak1_lx310
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false)>  _
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false)>  _
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false)>  _
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As kwitansi_cetak1_lx310 = New kwitansi_cetak1_lx310
        rptDoc.Site = Me.Site
        Return rptDoc
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        'Default key will be used
        Return key
    End Function
End Class
