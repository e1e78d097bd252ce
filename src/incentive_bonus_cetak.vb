Imports CrystalDecisions.CrystalReports.Engine

' Typed wrappers of the embedded incentive reports, fed from the screens' ListViews with SetDataSource
' (table ListViewData). Written like incentive_bonus_demo_booker_cetak in Form1.vb.

''' <summary>
''' Used by incentive_bonus_demo, _demo_back and _asm (PrintAndNavigation) and Form1 (summary).
''' </summary>
Public Class incentive_bonus_demo_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_demo_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_demo_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by the same screens (detail).
''' </summary>
Public Class incentive_bonus_demo_detail_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_demo_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_demo_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by incentive_bonus_2in1.PrintAndNavigation (summary).
''' </summary>
Public Class incentive_bonus_2in1_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_2in1_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_2in1_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by incentive_bonus_2in1.PrintAndNavigation (detail).
''' </summary>
Public Class incentive_bonus_2in1_detail_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_2in1_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_2in1_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by incentive_bonus_collector(_back).PrintAndNavigation, _coordinator, _delivery, _verifikator (summary).
''' </summary>
Public Class incentive_bonus_colection_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_colection_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_colection_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by the same screens (detail).
''' </summary>
Public Class incentive_bonus_collection_detail_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_collection_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_collection_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by incentive_bonus_tm.PrintAndNavigation (summary).
''' </summary>
Public Class incentive_bonus_tm_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_tm_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_tm_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Used by incentive_bonus_tm.PrintAndNavigation (detail).
''' </summary>
Public Class incentive_bonus_tm_detail_cetak
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_tm_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_tm_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
