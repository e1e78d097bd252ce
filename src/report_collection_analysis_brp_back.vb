Option Strict On
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

''' <summary>
''' Typed wrapper over the embedded report_collection_analysis_brp_back.rpt, with the same nine
''' section properties as report_collection_analysis_brp.
''' </summary>
Public Class report_collection_analysis_brp_back
    Inherits ReportClass

    ''' <summary>
    ''' Only the ReportClass base constructor runs here, so the instance holds no state of its own;
    ''' everything it exposes comes from the fixed names below and the base ReportDefinition.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The name is fixed, and assigned values are ignored.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' This string must match the embedded .rpt file name, because the base class uses it
            ' to identify the report; renaming the file without editing this leaves the name
            ' pointing at nothing.
            Return "report_collection_analysis_brp_back.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always reports true, and the setter is ignored.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed resource path under ZalneLia; setting it has no effect.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            ' Embedded resource names take the form RootNamespace.FileName, so changing the
            ' project's root namespace or the file name means this string must change too.
            Return "ZalneLia.report_collection_analysis_brp_back.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Sections map by fixed index 0–8. Changing the section order in the .rpt shifts which section
    ''' each property returns.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 0 is the first section in the report's layout order, which sits above all
            ' group sections.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' These attributes keep each section property out of the designer's property grid and out of
    ''' generated designer code, so sections are reached only from code at runtime.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' GroupHeaderSection3 sits at index 2, before GroupHeaderSection1 at index 3, so the
            ' numbers in the names do not follow layout order; group 3 is the outer group and
            ' group 1 is nested inside it.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 4 falls between the two group headers (2, 3) and the two group footers (5, 6),
            ' so this section repeats inside the innermost group.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The footers close in reverse order: GroupFooterSection1 at index 5 ends the inner
            ' group opened at index 3.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' GroupFooterSection3 at index 6 closes the outer group opened at index 2, bracketing
            ' indexes 3 to 5.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 8 is the last of the nine mapped sections; any section added to the .rpt after
            ' it is reachable only through ReportDefinition.Sections directly.
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
End Class
