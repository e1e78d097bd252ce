' Exposes an embedded report layout as a typed report object. The inherited engine base class
' finds the layout through the resource-name properties. Each section property returns one entry
' of the loaded report definition, picked by a fixed position. The class stores nothing itself:
' every value is either a constant or read on demand from the base class's definition.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

Public Class prospect_cetak
    Inherits ReportClass

    ''' <summary>
    ''' The constructor does nothing; loading the layout is left to the inherited base class, which
    ''' reads the resource properties below.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setter discards any value, so the short resource name stays fixed at the embedded file
    ''' name, and assigning it has no effect.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "prospect_cetak.rpt"
        End Get
        Set(ByVal value As String)

            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' The getter always reports true and the setter ignores assignment, so the base class sees the
    ''' same flag on every instance.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the qualified name of the embedded resource, the root namespace followed by the file
    ''' name. It must match how the .rpt file is embedded in the assembly, otherwise the layout
    ''' can't be found. The setter is likewise a no-op.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.prospect_cetak.rpt"
        End Get
        Set(ByVal value As String)

            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' These attributes keep each section property out of the property browser and out of
    ''' designer-generated code, so they are only read at run time.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Every section property depends on the .rpt keeping its sections in this exact order
            ' and count, indices 0 to 12. Adding, removing or reordering sections in the layout
            ' shifts what each property returns, or makes a high index fail.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Group headers 1 to 4 take indices 2 to 5 in ascending order.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section3 sits between the last group header and the first group footer, at index 6.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Footers run in the reverse order of the headers: group 4's footer comes first at
            ' index 7 and group 1's comes last at index 10. So group 1's header at index 2 pairs
            ' with its footer at index 10.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Two further sections follow all group footers, at indices 11 and 12; index 12 is the
            ' highest one the class assumes exists.
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

End Class
