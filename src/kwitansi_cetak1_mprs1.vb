Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.Drawing
Imports System.ComponentModel

    
''' <summary>
''' Pairs the kwitansi_cetak1_mprs1 typed report with Cachedkwitansi_cetak1_mprs1, an ICachedReport
''' component through which Crystal Reports report sources obtain it. Control runs from the engine
''' into CreateReport, which constructs a new kwitansi_cetak1_mprs1, passes on this component's Site
''' and returns it. The report class names the embedded .rpt that the ReportClass base loads. The
''' caching settings are getters returning constants with empty setters. The eleven section
''' properties read ReportDefinition.Sections by fixed position, so they depend on the layout
''' keeping its section order.
''' </summary>
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")>  _
Public Class Cachedkwitansi_cetak1_mprs1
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
            ' A constant true marks the report as cacheable. The empty setter throws away any
            ' value assigned to the property.
            Return true
        End Get
        Set
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false)>  _
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' A constant false for sharing database logon information.
            Return false
        End Get
        Set
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false)>  _
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' The timeout comes from the library's CachedReportConstants default, so changing it
            ' means overriding this property in a subclass.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call returns a distinct instance, and nothing here keeps a reference to a
        ' previously created report.
        Dim rptDoc As kwitansi_cetak1_mprs1 = New kwitansi_cetak1_mprs1
        ' The report gets the same Site object as this component, or Nothing when the component is
        ' not sited.
        rptDoc.Site = Me.Site
        Return rptDoc
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The request argument goes unused, so the key cannot depend on the request.
        Dim key As String = Nothing
        'Default key will be used
        Return key
    End Function
End Class


''' <summary>
''' Typed report over the embedded kwitansi_cetak1_mprs1.rpt. Only the resource names and section
''' positions are defined here; all other behaviour is inherited from ReportClass.
''' </summary>
Public Class kwitansi_cetak1_mprs1
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Both name properties have empty setters, so the resource identity is fixed in code. It must
    ''' be edited here and in FullResourceName if the embedded file is renamed.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "kwitansi_cetak1_mprs1.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Property FullResourceName() As String
        Get
            ' The prefix before the file name is part of the manifest resource name, so this
            ' string has to match the embedded resource name exactly for the layout to load.
            Return "ZalneLia.kwitansi_cetak1_mprs1.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Every section property reads a hard-coded index from 0 through 10, in the order the sections
    ''' are stored in the layout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Headers are indexed in reverse of their numbers: GroupHeaderSection3 is 2,
            ' GroupHeaderSection2 is 3 and GroupHeaderSection1 is 4. If the layout is reordered,
            ' these names and indexes fall out of step.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The footers mirror the headers around Section3 at index 5. GroupFooterSection1 is 6,
            ' one place after it, just as GroupHeaderSection1 is 4, one place before it.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 10 is the last position read. A layout with fewer than eleven sections leaves
            ' this property with no section at that position.
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property
End Class
