Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Typed wrapper over the embedded report kwitansi_cetak1_lx310.rpt (created by Cachedkwitansi_cetak1_lx310).
''' </summary>
Public Class kwitansi_cetak1_lx310
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "kwitansi_cetak1_lx310.rpt"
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
            Return "ZalneLia.kwitansi_cetak1_lx310.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
