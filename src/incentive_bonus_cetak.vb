Imports CrystalDecisions.CrystalReports.Engine

' Typed wrappers of the embedded incentive reports, fed from the screens' ListViews with SetDataSource
' (table ListViewData). Written like incentive_bonus_demo_booker_cetak.

''' <summary>
''' Used by incentive_bonus_demo, _demo_back, _asm and _demo_booker_backup (summary).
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
''' Used by incentive_bonus_2in1 (summary).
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
''' Used by incentive_bonus_2in1 (detail).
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
''' Used by incentive_bonus_collector, _collector_back, _coordinator, _delivery, _verifikator (summary).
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
''' Used by incentive_bonus_tm (summary).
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
''' Used by incentive_bonus_tm (detail).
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
