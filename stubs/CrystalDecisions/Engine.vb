' Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports). It renders nothing: a
' document keeps what the program gives it (file name, text objects, sort fields, paper size,
' the data of SetDataSource) so that CrystalReportViewer can show it plainly.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Friend FileName As String
        Friend FileFound As Boolean
        Friend Data As DataSet
        Private ReadOnly _print As New RptPrintOptions
        Private ReadOnly _definition As New RptDefinition
        Private ReadOnly _database As New RptDatabase
        Private ReadOnly _dataDefinition As New RptDataDefinition

        ' No .rpt is read: the path is kept, and a missing file is no error.
        Public Overridable Sub Load(ByVal filename As String)
            Me.FileName = filename
            FileFound = File.Exists(filename)
        End Sub

        Public Overridable Sub SetDataSource(ByVal dataSet As DataSet)
            Data = dataSet
        End Sub

        Public ReadOnly Property PrintOptions() As RptPrintOptions
            Get
                Return _print
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As RptDefinition
            Get
                Return _definition
            End Get
        End Property

        Public ReadOnly Property Database() As RptDatabase
            Get
                Return _database
            End Get
        End Property

        Public ReadOnly Property DataDefinition() As RptDataDefinition
            Get
                Return _dataDefinition
            End Get
        End Property

        ' Lets go of the data that SetDataSource kept.
        Public Sub Close()
            Data = Nothing
        End Sub
    End Class

    ' Base of the report classes compiled into the program (area_cetak, incentive_*_cetak ...).
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName() As String
        Public Overridable Property NewGenerator() As Boolean
        Public Overridable Property FullResourceName() As String
    End Class

    Public Class Section
    End Class

    Public Class TextObject
        Friend Name As String
        Public Property Text() As String = ""
    End Class

    Public Class DatabaseFieldDefinition
        Friend Name As String
    End Class

    Public Class SortField
        Public Property Field() As DatabaseFieldDefinition
        Public Property SortDirection() As SortDirection = SortDirection.AscendingOrder
    End Class

    ' The helper types below stand behind properties; the program never names them, so their
    ' names are chosen not to clash with WinForms/Drawing/Data names.

    ' A collection whose items are made on first use, found by name (any case) or by index.
    Public Class RptCollection(Of T)
        Friend ReadOnly Items As New Dictionary(Of String, T)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _make As Func(Of String, T)

        Friend Sub New(ByVal make As Func(Of String, T))
            _make = make
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Object) As T
            Get
                Dim key As String = CStr(index)
                If Not Items.ContainsKey(key) Then Items(key) = _make(key)
                Return Items(key)
            End Get
        End Property
    End Class

    Public Class RptPrintOptions
        Public Property PaperSize() As PaperSize
    End Class

    Public Class RptDefinition
        Public ReadOnly ReportObjects As New RptCollection(Of TextObject)(Function(n) New TextObject With {.Name = n})
        Public ReadOnly Sections As New RptCollection(Of Section)(Function(n) New Section)
    End Class

    Public Class RptDatabase
        Public ReadOnly Tables As New RptCollection(Of RptTable)(Function(n) New RptTable With {.Name = n})
    End Class

    Public Class RptTable
        Friend Name As String
        Friend Data As DataTable
        Public ReadOnly Fields As New RptCollection(Of DatabaseFieldDefinition)(Function(n) New DatabaseFieldDefinition With {.Name = Name & "." & n})

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            Data = dataTable
        End Sub
    End Class

    Public Class RptDataDefinition
        Public ReadOnly SortFields As New RptCollection(Of SortField)(Function(n) New SortField)
    End Class

End Namespace
