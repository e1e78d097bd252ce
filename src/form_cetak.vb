' Shows a Crystal report in CrystalReportViewer2, driven by a pipe-separated request that the
' caller puts in the form's Tag before the form loads. Field 0 becomes the window title and field
' 1 is the report file path. Field 2 is a selection formula, or an SQL query in mode 2, and field
' 3 picks the mode; later fields carry text values or sort settings. The load handler picks a
' paper size, loads and adjusts the report, hands it to the viewer, passes the title to logging
' and clears the Tag. Mode 2 alone fetches its own data over ODBC, using the settings that koneksi
' returns.
Imports System.Data.Odbc
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.Threading

Public Class form_cetak
    ''' <summary>
    ''' Used as a prefix: the load handler appends a report file name straight to this directory
    ''' when it checks for kwitansi_cetak1.rpt.
    ''' </summary>
    Function App_Path() As String
        Dim lokasi As String
        lokasi = AppDomain.CurrentDomain.BaseDirectory
        Return lokasi
    End Function
    Private Function path_temp() As String
        Dim s As String = System.IO.Path.GetTempPath()
        Return s
    End Function


    ''' <summary>
    ''' Packs the connection settings into "True|ip|user|password|port". It returns "False||||" when
    ''' cek_file_koneksi reports no file or baca_file_koneksi returns "rusak". The failure string
    ''' still splits into five fields, so a caller can index fields 1 to 4 without a range error, as
    ''' mode 2 does after checking field 0.
    ''' </summary>
    Function koneksi() As String
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return "False||||"
            Else
                ' The content read is split on "|" and fields 1 to 4 are kept, while field 0 of
                ' the content is ignored. The file is read again for each field.
                Dim ip As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                Dim username As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                Dim password As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                Dim port As String = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)

                Return "True|" & ip & "|" & username & "|" & password & "|" & port
            End If
        Else
            Return "False||||"
        End If
    End Function
    ''' <summary>
    ''' Example: a Tag of "Report A|C:\app\a.rpt||4|Period 1" gives the title "Report A", no filter
    ''' and mode 4, so the report's text100 object shows "Period 1".
    ''' </summary>
    Private Sub form_cetak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rptdoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim da As OdbcDataAdapter
        Dim dt As DataTable
        Dim cmd As OdbcCommand
        Dim ds As DataSet
        ' The adapter, command and data set are used only by mode 2.
        dt = New DataTable
        da = New OdbcDataAdapter
        cmd = New OdbcCommand
        ds = New DataSet
        Me.Text = ""
        Me.Text = Split(Me.Tag, "|")(0)

        ' An empty Tag splits into a single empty field, so the title becomes blank and nothing
        ' below runs.
        If Me.Tag = "" Then
        Else
            ' The comparison is exact, so the printer is searched for a paper named "kwitansi"
            ' only when field 1 matches this path character for character. Every other path goes
            ' to the Letter branch.
            If Split(Me.Tag, "|")(1) = App_Path() & "kwitansi_cetak1.rpt" Then
                Dim dok As New PrintDocument
                Dim ps As New CrystalDecisions.Shared.PaperSize
                Dim cek As Boolean = False
                ' Scans the default printer's paper list and takes the first match. Its RawKind is
                ' cast to the Crystal paper size enumeration.
                For i As Integer = 0 To dok.PrinterSettings.PaperSizes.Count - 1
                    If dok.PrinterSettings.PaperSizes(i).PaperName = "kwitansi" Then
                        ps = dok.PrinterSettings.PaperSizes(i).RawKind
                        cek = True
                        Exit For
                    End If
                Next
                If cek = True Then
                    rptdoc.PrintOptions.PaperSize = ps
                Else
                    ' Fallback for when the printer offers no paper named "kwitansi".
                    For i As Integer = 0 To dok.PrinterSettings.PaperSizes.Count - 1
                        If dok.PrinterSettings.PaperSizes(i).PaperName = "Letter" Then
                            ps = dok.PrinterSettings.PaperSizes(i).RawKind
                            Exit For
                        End If
                    Next
                    rptdoc.PrintOptions.PaperSize = ps
                End If
            Else
                Dim dok As New PrintDocument
                Dim ps As New CrystalDecisions.Shared.PaperSize
                For i As Integer = 0 To dok.PrinterSettings.PaperSizes.Count - 1
                    If dok.PrinterSettings.PaperSizes(i).PaperName = "Letter" Then
                        ps = dok.PrinterSettings.PaperSizes(i).RawKind
                        Exit For
                    End If
                Next
                ' If no paper is named Letter, ps keeps the value New gave it, and the report gets
                ' that value.
                rptdoc.PrintOptions.PaperSize = ps
            End If
            ' An empty field 2 means no filter; any other value is applied as a filter.
            Select Case Split(Me.Tag, "|")(2)
                Case "" 'tidak pakai filter
                    ' Cleared because the same viewer is shown again for each print, so a formula
                    ' left from an earlier filtered print would otherwise filter this report.
                    Me.CrystalReportViewer2.SelectionFormula = ""
                    ' Modes 4, 5 and 6 fill one, two or three text objects from fields 4, 5 and 6
                    ' in turn. Any other mode shows the report unchanged. The named objects must
                    ' exist in the loaded report.
                    Select Case Split(Me.Tag, "|")(3)
                        Case "4"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Dim txt1 As TextObject = rptdoc.ReportDefinition.ReportObjects("text100")
                            txt1.Text = Split(Me.Tag, "|")(4)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        Case "5"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Dim txt1 As TextObject = rptdoc.ReportDefinition.ReportObjects("text100")
                            txt1.Text = Split(Me.Tag, "|")(4)
                            Dim txt2 As TextObject = rptdoc.ReportDefinition.ReportObjects("text101")
                            txt2.Text = Split(Me.Tag, "|")(5)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        Case "6"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Dim txt1 As TextObject = rptdoc.ReportDefinition.ReportObjects("text100")
                            txt1.Text = Split(Me.Tag, "|")(4)
                            Dim txt2 As TextObject = rptdoc.ReportDefinition.ReportObjects("text101")
                            txt2.Text = Split(Me.Tag, "|")(5)
                            Dim txt3 As TextObject = rptdoc.ReportDefinition.ReportObjects("Text102")
                            txt3.Text = Split(Me.Tag, "|")(6)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        Case Else
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                    End Select
                Case Else 'menggunakan filter 
                    ' In this branch an unlisted mode loads nothing and skips logging; the Tag is
                    ' still cleared below.
                    Select Case Split(Me.Tag, "|")(3)
                        Case "1"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            ' The formula is set on the viewer rather than on the document, so it
                            ' filters what the viewer displays.
                            Me.CrystalReportViewer2.SelectionFormula = Split(Me.Tag, "|")(2)
                            ' Blocks the UI thread for five seconds before the report reaches the
                            ' viewer.
                            Thread.Sleep(5000)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        Case "4"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Dim txt1 As TextObject = rptdoc.ReportDefinition.ReportObjects("text100")
                            txt1.Text = Split(Me.Tag, "|")(4)
                            Me.CrystalReportViewer2.SelectionFormula = Split(Me.Tag, "|")(2)
                            Thread.Sleep(5000)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        ' Mode 55 works like mode 4, but also fills text101 from field 5.
                        Case "55"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Dim txt1 As TextObject = rptdoc.ReportDefinition.ReportObjects("text100")
                            txt1.Text = Split(Me.Tag, "|")(4)
                            Dim txt2 As TextObject = rptdoc.ReportDefinition.ReportObjects("text101")
                            txt2.Text = Split(Me.Tag, "|")(5)
                            txt1.Text = Split(Me.Tag, "|")(4)
                            Me.CrystalReportViewer2.SelectionFormula = Split(Me.Tag, "|")(2)
                            Thread.Sleep(5000)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        ' Mode 5 re-points an existing sort. Field 4 names the table, field 5 the
                        ' field and field 6 the index of the report sort field to change; a field
                        ' 7 of "1" sorts ascending and anything else descending. For
                        ' "...|5|t|f|0|1" the first sort field becomes t.f, ascending. Field 6
                        ' must parse as an integer within the report's sort field count.
                        Case "5"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Dim sortnya As Integer = 0
                            Dim defOrderField As DatabaseFieldDefinition = rptdoc.Database.Tables("" & Split(Me.Tag, "|")(4) & "").Fields("" & Split(Me.Tag, "|")(5) & "")
                            Dim sortFld As SortField = rptdoc.DataDefinition.SortFields(CInt(Split(Me.Tag, "|")(6)))
                            sortFld.Field = defOrderField
                            If Split(Me.Tag, "|")(7) = "1" Then
                                sortFld.SortDirection = SortDirection.AscendingOrder
                            Else
                                sortFld.SortDirection = SortDirection.DescendingOrder
                            End If
                            Me.CrystalReportViewer2.SelectionFormula = Split(Me.Tag, "|")(2)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        ' Mode 3 applies the formula like mode 1, but without the pause.
                        Case "3"
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            Me.CrystalReportViewer2.SelectionFormula = Split(Me.Tag, "|")(2)
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            logging(Split(Me.Tag, "|")(0))
                        ' Mode 2 runs field 2 as a query against the direct_selling database. The
                        ' first result table then replaces the data of the report's first table.
                        Case "2"
                            Dim connx As String = koneksi()
                            If Split(connx, "|")(0) = "False" Then
                                ' Leaving here skips both logging and the clearing of the Tag, so
                                ' the request stays on the form.
                                Exit Sub
                            End If
                            Dim host As String = Split(connx, "|")(1)
                            Dim user As String = Split(connx, "|")(2)
                            Dim pass As String = Split(connx, "|")(3)
                            Dim port As String = Split(connx, "|")(4)
                            ' Uses the MySQL ODBC driver with a fixed database name. Host, user,
                            ' password and port come from koneksi.
                            Dim conDB As String = "DRIVER={MySQL ODBC 3.51 Driver};SERVER=" + host + ";DATABASE=direct_selling;UID=" + user + ";PASSWORD=" + pass + ";PORT=" + port + ";OPTION=3;"
                            Dim con As OdbcConnection
                            con = New OdbcConnection(conDB)
                            Dim teks As String
                            teks = Split(Me.Tag, "|")(2)
                            cmd.CommandText = Split(Me.Tag, "|")(2)
                            cmd.Connection = con
                            da.SelectCommand = cmd
                            ' Fill opens the closed connection itself and closes it again when
                            ' done, so the code never calls Open.
                            da.Fill(ds)
                            rptdoc.Load(Split(Me.Tag, "|")(1))
                            ' Called after Load, because SetDataSource acts on the tables of the
                            ' report that is already loaded.
                            rptdoc.Database.Tables(0).SetDataSource(ds.Tables(0))
                            Me.CrystalReportViewer2.ReportSource = rptdoc
                            Me.CrystalReportViewer2.Refresh()
                            con.Close()
                            logging(Split(Me.Tag, "|")(0))
                    End Select
            End Select
        End If
        ' The default instance is shown again by the next print: one that hands its report in without a
        ' Tag (the incentive screens) must not reload this one.
        Me.Tag = ""
    End Sub

    Private Sub form_cetak_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Every print hands in a new report, so the one shown is closed and released here; the viewer
        ' keeps what it shows until the next print replaces it.
        Dim rpt As ReportDocument = TryCast(Me.CrystalReportViewer2.ReportSource, ReportDocument)
        ' There is nothing to release if the viewer was never given a report, or if it holds a
        ' source that is not a ReportDocument.
        If rpt IsNot Nothing Then
            rpt.Close()
            rpt.Dispose()
        End If
    End Sub
End Class
