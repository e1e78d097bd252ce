''' <summary>
''' Typed wrapper around an embedded Crystal Reports report. ResourceName and FullResourceName
''' identify the embedded .rpt resource, and NewGenerator always returns True; all three setters
''' ignore assigned values, so these always report the same fixed values. The seven Section
''' properties return ReportDefinition.Sections by fixed position, 0 through 6, so adding, removing
''' or reordering sections in the .rpt changes which section each property returns. Their attributes
''' hide them from the property grid and from designer serialization.
''' </summary>
Public Class scheme_bonus_year_2in1_cetak
   Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

   Public Sub New()
      MyBase.New
   End Sub

   Public Overrides Property ResourceName() As String
      Get
         Return "scheme_bonus_year_2in1_cetak.rpt"
      End Get
      Set
         'Do nothing
      End Set
   End Property

   Public Overrides Property NewGenerator() As Boolean
      Get
         Return true
      End Get
      Set
         'Do nothing
      End Set
   End Property

   Public Overrides Property FullResourceName() As String
      Get
         Return "ZalneLia.scheme_bonus_year_2in1_cetak.rpt"
      End Get
      Set
         'Do nothing
      End Set
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(0)
      End Get
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(1)
      End Get
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property GroupHeaderSection7() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(2)
      End Get
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(3)
      End Get
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property GroupFooterSection7() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(4)
      End Get
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(5)
      End Get
   End Property

   <Global.System.ComponentModel.Browsable(false),  _
    Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
   Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
      Get
         Return Me.ReportDefinition.Sections(6)
      End Get
   End Property

End Class
