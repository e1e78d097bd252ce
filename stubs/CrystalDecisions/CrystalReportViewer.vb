' Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports). It does not
' lay out a report: it shows plainly what its ReportSource holds (report name, selection formula,
' text objects, sort fields, paper size) as text, and the rows given to SetDataSource in a grid.
Imports System
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _text As New TextBox With {.Multiline = True, .ReadOnly = True, .TabStop = False, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Top, .Height = 150}
        Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Private _source As Object

        Public Sub New()
            Controls.Add(_grid)
            Controls.Add(_text)
        End Sub

        Public Property SelectionFormula() As String = ""
        Public Property ViewTimeSelectionFormula() As String = ""
        Public Property ActiveViewIndex() As Integer
        Public Property DisplayGroupTree() As Boolean

        Public Property ReportSource() As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                _source = value
                Tampilkan()
            End Set
        End Property

        ' What the viewer shows, as text (the grid's rows are counted here, not listed).
        Public ReadOnly Property SummaryText() As String
            Get
                Return _text.Text
            End Get
        End Property

        Public Overrides Sub Refresh()
            Tampilkan()
            MyBase.Refresh()
        End Sub

        Private Sub Tampilkan()
            Dim s As New StringBuilder
            Dim rows As DataTable = Nothing
            Dim doc As ReportDocument = TryCast(_source, ReportDocument)
            If FindForm() IsNot Nothing AndAlso FindForm().Text <> "" Then s.AppendLine("Title: " & FindForm().Text)
            If doc Is Nothing Then
                s.AppendLine("Report: " & If(_source Is Nothing, "(none)", _source.GetType().Name))
            Else
                If TypeOf doc Is ReportClass Then
                    s.AppendLine("Report: " & doc.GetType().Name & " (" & CType(doc, ReportClass).ResourceName & ")")
                End If
                If doc.FileName IsNot Nothing Then
                    s.AppendLine("Report file: " & Path.GetFileName(doc.FileName) & If(doc.FileFound, " (found: ", " (not found: ") & doc.FileName & ")")
                End If
                s.AppendLine("Selection formula: " & SelectionFormula)
                For Each t In doc.ReportDefinition.ReportObjects.Items
                    s.AppendLine(t.Key & " = " & t.Value.Text)
                Next
                For Each f In doc.DataDefinition.SortFields.Items
                    If f.Value.Field IsNot Nothing Then s.AppendLine("Sort " & f.Key & ": " & f.Value.Field.Name & " " & f.Value.SortDirection.ToString())
                Next
                s.AppendLine("Paper size: " & doc.PrintOptions.PaperSize.ToString())
                If doc.Data IsNot Nothing AndAlso doc.Data.Tables.Count > 0 Then rows = doc.Data.Tables(0)
                For Each t In doc.Database.Tables.Items
                    If rows Is Nothing Then rows = t.Value.Data
                Next
                If rows Is Nothing Then
                    s.AppendLine("Rows: none handed in (a .rpt reads them through its own database connection; not rendered here)")
                Else
                    s.AppendLine("Rows: " & rows.Rows.Count & " (table " & rows.TableName & ")")
                End If
            End If
            _text.Text = s.ToString()
            _grid.DataSource = rows
            _grid.Visible = rows IsNot Nothing
        End Sub
    End Class

End Namespace
