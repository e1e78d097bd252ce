' Pages through a MySQL query one window of rows at a time, prints list view rows through Crystal
' Reports, formats dates as SQL text and looks up product and sales names. The four navigation
' handlers share limit_awal, limit_akhir and jumlah_record. Each of them appends a LIMIT clause to
' commandsql_umum, runs that page query and then the count query. Printing copies list view
' subitems by position into a string-typed DataSet that becomes the report's data source. The
' report classes load their .rpt layouts from embedded resources, and the cached classes create
' new instances of them for a report cache.
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Partial Public Class incentive_bonus_demo_booker_backup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base SELECT that every navigation handler extends with " limit offset,count". It must end
    ''' where a LIMIT clause can follow, so it can't already hold one.
    ''' </summary>
    Dim commandsql_umum As String
    ''' <summary>
    ''' Query run with mode "navigasi" after each page load. It is sent unchanged, with no LIMIT
    ''' added.
    ''' </summary>
    Dim commandsql_umumqount As String
    ''' <summary>
    ''' Zero-based row offset of the current page, used as the first LIMIT argument.
    ''' </summary>
    Private limit_awal As Integer
    ''' <summary>
    ''' Row index one past the end of the current page. next1 compares it with jumlah_record to
    ''' decide whether a full page remains, and last1 sets it to jumlah_record.
    ''' </summary>
    Private limit_akhir As Integer
    ''' <summary>
    ''' Total row count used as the upper bound by next1 and last1. The handlers here only read it.
    ''' </summary>
    Private jumlah_record As Integer
    ''' <summary>
    ''' Page size in rows. Every offset step, and the LIMIT count in previous1 and next1, use it.
    ''' </summary>
    Private interval As Integer = 100

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If Me.ListView1.Items.Count <> 0 Then
            If ListView1.SelectedItems.Count <> 0 Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks through pilihan_cetak which layout to print, copies the chosen list view into a
    ''' one-table DataSet, gives the report a fixed title and shows it modally in form_cetak.
    ''' Nothing happens when ListView1 is empty, when the dialog leaves value empty, or when option
    ''' "2" is chosen while ListView2 is empty.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Me.ListView1.Items.Count <> 0 Then
            Dim pilihan_cetak_prev As New pilihan_cetak
            pilihan_cetak_prev.RadioButton1.Text = "Show Detail"
            pilihan_cetak_prev.RadioButton2.Text = "Not Show Detail"
            ' ShowDialog blocks, so value is read only after the user closes the choice dialog.
            pilihan_cetak_prev.ShowDialog()

            If pilihan_cetak_prev.value <> "" Then
                If pilihan_cetak_prev.value = "1" Then
                    Dim report_cetak As New incentive_bonus_demo_cetak
                    Dim dr As DataRow = Nothing
                    Dim ds As DataSet = New DataSet
                    Dim cols As DataColumnCollection

                    ' Columns are filled by position below, with SubItems(i) going to column i, so
                    ' column order here must follow the list view's column order.
                    ds.Tables.Add("ListViewData")
                    cols = ds.Tables(0).Columns

                    cols.Add("Field1", Type.GetType("System.String"))
                    cols.Add("Field2", Type.GetType("System.String"))
                    cols.Add("Field3", Type.GetType("System.String"))
                    cols.Add("Field4", Type.GetType("System.String"))
                    cols.Add("Field5", Type.GetType("System.String"))
                    cols.Add("Field6", Type.GetType("System.String"))
                    cols.Add("Field7", Type.GetType("System.String"))
                    cols.Add("Field8", Type.GetType("System.String"))
                    cols.Add("Field9", Type.GetType("System.String"))

                    cols = Nothing

                    ' Each item needs at least nine subitems. A shorter item makes SubItems(8)
                    ' throw, and this handler has no error trap.
                    For Each item As ListViewItem In ListView1.Items
                        dr = ds.Tables(0).NewRow
                        dr.Item(0) = item.SubItems(0).Text
                        dr.Item(1) = item.SubItems(1).Text
                        dr.Item(2) = item.SubItems(2).Text
                        dr.Item(3) = item.SubItems(3).Text
                        dr.Item(4) = item.SubItems(4).Text
                        dr.Item(5) = item.SubItems(5).Text
                        dr.Item(6) = item.SubItems(6).Text
                        dr.Item(7) = item.SubItems(7).Text
                        dr.Item(8) = item.SubItems(8).Text

                        ds.Tables(0).Rows.Add(dr)
                    Next


                    report_cetak.SetDataSource(ds)
                    Dim descriptors As CrystalDecisions.CrystalReports.Engine.TextObject
                    ' Both layouts look up the report text object named text4 and overwrite it
                    ' with the same title.
                    descriptors = report_cetak.ReportDefinition.ReportObjects.Item("text4")
                    descriptors.Text = "Incentive and Bonus Promotor Demo Booker"

                    form_cetak.CrystalReportViewer2.ReportSource = report_cetak
                    ' form_cetak is shown modally, so the DataSet is disposed only after the
                    ' viewer closes.
                    form_cetak.ShowDialog()

                    ds.Dispose()
                    ds = Nothing
                ElseIf pilihan_cetak_prev.value = "2" Then
                    ' The second choice takes its rows from ListView2, not ListView1, and fills
                    ' fourteen columns.
                    If Me.ListView2.Items.Count <> 0 Then
                        Dim report_cetak As New incentive_bonus_demo_detail_cetak
                        Dim dr As DataRow = Nothing
                        Dim ds As DataSet = New DataSet
                        Dim cols As DataColumnCollection

                        ds.Tables.Add("ListViewData")
                        cols = ds.Tables(0).Columns
                        cols.Add("Field1", Type.GetType("System.String"))
                        cols.Add("Field2", Type.GetType("System.String"))
                        cols.Add("Field3", Type.GetType("System.String"))
                        cols.Add("Field4", Type.GetType("System.String"))
                        cols.Add("Field5", Type.GetType("System.String"))
                        cols.Add("Field6", Type.GetType("System.String"))
                        cols.Add("Field7", Type.GetType("System.String"))
                        cols.Add("Field8", Type.GetType("System.String"))
                        cols.Add("Field9", Type.GetType("System.String"))
                        cols.Add("Field10", Type.GetType("System.String"))
                        cols.Add("Field11", Type.GetType("System.String"))
                        cols.Add("Field12", Type.GetType("System.String"))
                        cols.Add("Field13", Type.GetType("System.String"))
                        cols.Add("Field14", Type.GetType("System.String"))
                        cols = Nothing

                        ' Each ListView2 item needs at least fourteen subitems, or SubItems(13)
                        ' throws.
                        For Each item As ListViewItem In ListView2.Items
                            dr = ds.Tables(0).NewRow
                            dr.Item(0) = item.SubItems(0).Text
                            dr.Item(1) = item.SubItems(1).Text
                            dr.Item(2) = item.SubItems(2).Text
                            dr.Item(3) = item.SubItems(3).Text
                            dr.Item(4) = item.SubItems(4).Text
                            dr.Item(5) = item.SubItems(5).Text
                            dr.Item(6) = item.SubItems(6).Text
                            dr.Item(7) = item.SubItems(7).Text
                            dr.Item(8) = item.SubItems(8).Text
                            dr.Item(9) = item.SubItems(9).Text
                            dr.Item(10) = item.SubItems(10).Text
                            dr.Item(11) = item.SubItems(11).Text
                            dr.Item(12) = item.SubItems(12).Text
                            dr.Item(13) = item.SubItems(13).Text

                            ds.Tables(0).Rows.Add(dr)
                        Next


                        report_cetak.SetDataSource(ds)
                        Dim descriptors As CrystalDecisions.CrystalReports.Engine.TextObject
                        descriptors = report_cetak.ReportDefinition.ReportObjects.Item("text4")
                        descriptors.Text = "Incentive and Bonus Promotor Demo Booker"

                        form_cetak.CrystalReportViewer2.ReportSource = report_cetak
                        form_cetak.ShowDialog()

                        ds.Dispose()
                        ds = Nothing

                    End If

                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' Steps the window back one page and clamps at the first page. For example, with interval 100
    ''' an offset of 250 becomes 150 and limit_akhir becomes 250. An offset of 50 would go negative,
    ''' so it becomes 0 and limit_akhir becomes 100.
    ''' </summary>
    Private Sub previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previous1.Click
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If


        Dim commandtextview As String
        ' MySQL reads "limit a,b" as skip a rows, then return at most b, so this fetches one page
        ' starting at limit_awal.
        commandtextview = commandsql_umum & " limit " & limit_awal & "," & interval
        ' The page query runs first and the count query second. Both go through execute_commandsql
        ' with different mode strings.
        execute_commandsql(commandtextview, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Moves forward one page while a full page still fits under jumlah_record. Otherwise it caps
    ''' limit_akhir at the total and still moves the offset forward one page. For example, with 250
    ''' rows, offset 100 and end 200 give 300 &gt; 250, so the end becomes 250 and the offset 200,
    ''' and the query returns rows 200 to 249.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If

        Dim commandtextview As String
        commandtextview = commandsql_umum & " limit " & limit_awal & "," & interval
        execute_commandsql(commandtextview, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub first1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles first1.Click
        ' Resets to the first page. The LIMIT count here is limit_akhir, which equals interval at
        ' this point, so the page size matches the other handlers.
        limit_awal = 0
        limit_akhir = interval

        Dim commandtextview As String
        commandtextview = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandtextview, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles last1.Click
        If jumlah_record - interval > 0 Then
            ' For the last page the offset is the start of the page holding the last record.
            ' For example, 45 records with interval 20 gives 44 - (44 Mod 20) = 40. This branch
            ' runs only when there is more than one page; otherwise the offset stays 0.
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        ' limit_akhir doubles as the LIMIT count, so the last page asks for up to jumlah_record
        ' rows and MySQL returns only what remains after the offset. With 250 rows the offset is
        ' 200 and the query ends "limit 200,250", which yields the final 50 rows.
        limit_akhir = jumlah_record
        Dim commandtextview As String
        commandtextview = commandsql_umum & " limit " & limit_awal & "," & limit_akhir
        execute_commandsql(commandtextview, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" text for quoted MySQL date literals. The untyped argument is
    ''' converted by the VB date functions, so a string input is parsed with the current culture's
    ''' date rules. Every part except the year is padded to two digits, so month 3, day 5 and hour 9
    ''' become "03", "05" and "09". The String result is returned as Object.
    ''' </summary>
    Public Function toSQLDate(ByVal dateInput) As Object
        Dim sMo, sDa, sHr, sMi, sSe, sYr As String

        sYr = Year(dateInput)
        sMo = Month(dateInput)
        sDa = Microsoft.VisualBasic.Day(dateInput)
        sHr = Hour(dateInput)
        sMi = Minute(dateInput)
        sSe = Second(dateInput)
        ' Assigning the number to a String turns it into text, so Len counts its digits and a
        ' one-digit value gets a leading zero.
        If Len(sHr) = 1 Then
            sHr = "0" & sHr
        ElseIf Len(sHr) = 0 Then
            sHr = "00"
        End If
        If Len(sMi) = 1 Then
            sMi = "0" & sMi
        ElseIf Len(sMi) = 0 Then
            sMi = "00"
        End If
        If Len(sSe) = 1 Then
            sSe = "0" & sSe
        ElseIf Len(sSe) = 0 Then
            sSe = "00"
        End If
        If Len(sDa) = 1 Then
            sDa = "0" & sDa
        ElseIf Len(sDa) = 0 Then
            sDa = "00"
        End If
        If Len(sMo) = 1 Then
            sMo = "0" & sMo
        ElseIf Len(sMo) = 0 Then
            sMo = "00"
        End If
        ' The date parts are joined with "-", then a space, then the time parts joined with ":".
        toSQLDate = sYr & "-" & sMo & "-" & sDa & " " & sHr & ":" & sMi & ":" & sSe
        toSQLDate = toSQLDate
    End Function

    ''' <summary>
    ''' Same conversion as toSQLDate but stops at the date, giving "yyyy-MM-dd" with no time part.
    ''' </summary>
    Public Function toSQLDate2(ByVal dateInput) As Object
        Dim sMo, sDa, sHr, sMi, sSe, sYr As String

        sYr = Year(dateInput)
        sMo = Month(dateInput)
        sDa = Microsoft.VisualBasic.Day(dateInput)
        sHr = Hour(dateInput)
        sMi = Minute(dateInput)
        sSe = Second(dateInput)
        If Len(sHr) = 1 Then
            sHr = "0" & sHr
        ElseIf Len(sHr) = 0 Then
            sHr = "00"
        End If
        If Len(sMi) = 1 Then
            sMi = "0" & sMi
        ElseIf Len(sMi) = 0 Then
            sMi = "00"
        End If
        If Len(sSe) = 1 Then
            sSe = "0" & sSe
        ElseIf Len(sSe) = 0 Then
            sSe = "00"
        End If
        If Len(sDa) = 1 Then
            sDa = "0" & sDa
        ElseIf Len(sDa) = 0 Then
            sDa = "00"
        End If
        If Len(sMo) = 1 Then
            sMo = "0" & sMo
        ElseIf Len(sMo) = 0 Then
            sMo = "00"
        End If
        toSQLDate2 = sYr & "-" & sMo & "-" & sDa
        toSQLDate2 = toSQLDate2
    End Function

    ''' <summary>
    ''' Calls DataGrid_datafield again on every size change of the form.
    ''' </summary>
    Private Sub report_actual_of_sales_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        DataGrid_datafield()

    End Sub

    ''' <summary>
    ''' Collects the distinct product codes on sales orders whose deli_date lies in the inclusive
    ''' range. Both dates go through toSQLDate and are quoted into the SQL text. The result is the
    ''' row count followed directly by the codes joined with "|": codes A and B give "2A|B", and no
    ''' rows give "0". conn must already be open, since this method never opens it.
    ''' </summary>
    Function checking_product(ByVal starting_date As String, ByVal ending_date As String) As String
        checking_product = ""
        Dim commandsqls As String
        commandsqls = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        command = New MySqlCommand(commandsqls, conn)
        reader = command.ExecuteReader()
        Dim jumlah As Integer
        jumlah = 0
        While reader.Read()
            ' The first code starts the string and later codes are prefixed with "|", so there is
            ' no leading or trailing separator.
            If checking_product = "" Then
                checking_product = reader.GetString("product_code")
            Else
                checking_product = checking_product & "|" & reader.GetString("product_code")
            End If
            jumlah = jumlah + 1
        End While
        ' The reader is closed before returning so conn is free for the next command, because a
        ' MySQL connection allows one open reader at a time.
        reader.Close()
        command.Dispose()
        ' The count is joined to the first code with no separator, so splitting on "|" leaves it
        ' attached to that code.
        checking_product = jumlah & checking_product
    End Function

    ''' <summary>
    ''' Runs the same query and builds the same count-prefixed, "|"-joined string as
    ''' checking_product, with the same need for an already open conn.
    ''' </summary>
    Function checking_product_compound(ByVal starting_date As String, ByVal ending_date As String) As String
        checking_product_compound = ""
        Dim commandsqls As String
        commandsqls = "select distinct b.product_code from entry_actual_of_sales a,entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.deli_date >= '" & toSQLDate(starting_date) & "' and a.deli_date <= '" & toSQLDate(ending_date) & "'"
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        command = New MySqlCommand(commandsqls, conn)
        reader = command.ExecuteReader()
        Dim jumlah As Integer
        jumlah = 0
        While reader.Read()
            If checking_product_compound = "" Then
                checking_product_compound = reader.GetString("product_code")
            Else
                checking_product_compound = checking_product_compound & "|" & reader.GetString("product_code")
            End If
            jumlah = jumlah + 1
        End While
        reader.Close()
        command.Dispose()
        checking_product_compound = jumlah & checking_product_compound
    End Function

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' A typed single quote is refused with a beep by replacing the key character. KeyPress
        ' sees only typed keys, so pasted text is not filtered.
        If e.KeyChar = "'" Then
            Beep()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up nama_db for the code in ComboBox1 with a parameterized query, opening conn first if
    ''' it is not open, and shows the name in Label2.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim commandsql As String
        commandsql = "select *from sales_db where kode_db = @kode_db "
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        command = New MySqlCommand(commandsql, conn)
        command.Parameters.AddWithValue("@kode_db", ComboBox1.Text)
        reader = command.ExecuteReader()
        ' Label2 is cleared first, so an unknown code leaves it empty. When several rows match,
        ' the last row read wins.
        Label2.Text = ""
        While reader.Read()
            Label2.Text = reader.GetString("nama_db")
        End While
        reader.Close()
        command.Dispose()
        ' The connection is closed here whatever its state was on entry, so callers can't count on
        ' conn staying open after a selection change.
        conn.Close()
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub

End Class

''' <summary>
''' Crystal report class bound to the embedded incentive_bonus_demo_booker_cetak.rpt layout. Its
''' property setters ignore assignments, so the resource names stay fixed.
''' </summary>
Public Class incentive_bonus_demo_booker_cetak
    Inherits ReportClass

    Public Sub New()

    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_demo_booker_cetak.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Namespace-qualified name under which the embedded .rpt resource is found.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_demo_booker_cetak.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Section1 to Section5 return ReportDefinition.Sections(0) to (4) by position and are hidden
    ''' from the property grid and from designer serialization. A layout with fewer sections makes
    ''' the higher getters throw.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class

''' <summary>
''' Component implementing ICachedReport that supplies new incentive_bonus_demo_booker_cetak
''' instances to a report cache. It reports itself as cacheable, uses no shared database logon and
''' keeps the default timeout, and all its setters are ignored.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class Cachedincentive_bonus_demo_booker_cetak
    Inherits Component
    Implements ICachedReport

    Public Sub New()

    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call makes a new report and copies this component's Site onto it, so the report
        ' sits in the same container.
        Dim rpt As New incentive_bonus_demo_booker_cetak()
        rpt.Site = Site
        Return rpt
    End Function

    ''' <summary>
    ''' Returns Nothing, so no custom cache key is supplied for any request.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function

End Class

''' <summary>
''' Report class for the embedded incentive_bonus_demo_booker_detail_cetak.rpt layout, built the
''' same way as incentive_bonus_demo_booker_cetak, with fixed resource names and five positional
''' section getters.
''' </summary>
Public Class incentive_bonus_demo_booker_detail_cetak
    Inherits ReportClass

    Public Sub New()

    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "incentive_bonus_demo_booker_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "ZalneLia.incentive_bonus_demo_booker_detail_cetak.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Browsable(False)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class

''' <summary>
''' Cache factory for the detail report, set up like Cachedincentive_bonus_demo_booker_cetak:
''' cacheable, no shared logon, default timeout and no custom key.
''' </summary>
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class Cachedincentive_bonus_demo_booker_detail_cetak
    Inherits Component
    Implements ICachedReport

    Public Sub New()

    End Sub

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A fresh detail report is created on each call and given this component's Site.
        Dim rpt As New incentive_bonus_demo_booker_detail_cetak()
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function

End Class
