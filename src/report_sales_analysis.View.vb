Imports ZalneLia.connect
Imports ZalneLia.basic_framework

Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.Editors.Enum
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class report_sales_analysis
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView

    Dim commandsql_umum As String
    Dim commandsql_umumqount As String
    Dim limit_awal As Integer
    Dim limit_akhir As Integer
    Dim interval As Integer = 100
    Dim item As ListViewItem

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox1.Text = ""
        Select Case ComboBox1.Text
            Case "Product"
                ComboBox4.Visible = False
                TextBox1.Visible = False
                Label4.Visible = False
            Case "Salesperson"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("ASM")
                ComboBox4.Items.Add("TM")
                ComboBox4.Items.Add("DB")
                ComboBox4.Items.Add("TwoinOne")
                ComboBox4.Items.Add("PD")
                ComboBox4.Items.Add("Canvas")
                ComboBox4.Text = "ASM"
                TextBox1.Visible = True
                Label4.Visible = True
            Case "Area"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Provinsi")
                ComboBox4.Items.Add("Kabupaten")
                ComboBox4.Text = "Provinsi"
                TextBox1.Visible = True
                Label4.Visible = True
            Case "Customer"
                ComboBox4.Visible = True
                ComboBox4.Items.Clear()
                ComboBox4.Items.Add("Customer")
                ComboBox4.Text = "Customer"
                TextBox1.Visible = True
                Label4.Visible = True
        End Select
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim commandsql As String
        Dim command_search As String = ""
        Dim jumlah As Integer = 0
        Dim nilai_tangkap As String
        Dim count_query As String = ""
        Dim group_by As String = ""

        limit_awal = 0
        limit_akhir = interval
        conn.Close()

        
        limit_awal = 0

        If Replace(TextBox3.Text, " ", "") = "" Then
            MsgBox("Please, Fill of Year", vbInformation, "Information")
            Exit Sub
        End If

        Dim config_date  As String = checking_date()

        If Split(config_date, "|")(0) = "0" Then
            MsgBox("Please check record of cut of date, data not found", vbInformation, "Information")
            Exit Sub
        End If

        Dim search_text As String = Replace(Replace(TextBox1.Text, "\", "\\"), "'", "''")

        Select Case ComboBox1.Text
            Case "Product"
                group_by = " group by b.product_code"
            Case "Salesperson"
                Select Case ComboBox4.Text
                    Case "ASM"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.asm_code,a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                        Else
                            command_search = " asm_code = '" & search_text & "'"
                            group_by = " and a.asm_code = '" & search_text & "' group by a.asm_code,a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                        End If
                    Case "TM"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                        Else
                            command_search = " tm_code = '" & search_text & "'"
                            group_by = " and a.tm_code = '" & search_text & "' group by a.tm_code,a.db_code,a.twoinone_code,pd_code,canvas_code,b.product_code"
                        End If
                    Case "DB"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.db_code,pd_code,b.product_code"
                        Else
                            command_search = " db_code = '" & search_text & "'"
                            group_by = " and a.db_code = '" & search_text & "' group by a.db_code,pd_code,b.product_code"
                        End If
                    Case "TwoinOne"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.twoinone_code,b.product_code"
                        Else
                            command_search = " twoinone_code = '" & search_text & "'"
                            group_by = " and a.twoinone_code = '" & search_text & "' group by a.twoinone_code,b.product_code"
                        End If
                    Case "PD"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.pd_code,b.product_code"
                        Else
                            command_search = " pd_code = '" & search_text & "'"
                            group_by = " and a.pd_code = '" & search_text & "' group by a.pd_code,b.product_code"
                        End If
                    Case "Canvas"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.canvas_code,b.product_code"
                        Else
                            command_search = " canvas_code = '" & search_text & "'"
                            group_by = " and a.canvas_code = '" & search_text & "' group by a.canvas_code,b.product_code"
                        End If
                End Select
            Case "Area"
                Select Case ComboBox4.Text
                    Case "Provinsi"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        Else
                            command_search = " kode_provinsi = '" & search_text & "'"
                            group_by = " and kode_provinsi = '" & search_text & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        End If
                    Case "Kabupaten"
                        If TextBox1.Text = "" Then
                            group_by = " group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        Else
                            command_search = " kode_kabupaten = '" & search_text & "'"
                            group_by = " and a.kode_kabupaten = '" & search_text & "' group by a.kode_provinsi,a.kode_kabupaten,b.product_code"
                        End If
                End Select
            Case "Customer"
                If TextBox1.Text = "" Then
                    group_by = " group by a.customer_code,b.product_code"
                Else
                    command_search = " customer_code = '" & search_text & "'"
                    group_by = " and a.customer_code = '" & search_text & "' group by a.customer_code,b.product_code"
                End If
        End Select

        conn.Close()
        connect.conn.Open()
        Select Case ComboBox3.Text
            Case "Week 1"
                If Split(config_date, "|")(4) = "" Then
                    MsgBox("end date of week 1 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If
                If command_search = "" Then
                    command_search = " (deli_date >= '" & toSQLDate2(Split(config_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(4)) & "') "
                Else
                    command_search = command_search & " and (deli_date >= '" & toSQLDate2(Split(config_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(4)) & "') "
                End If
            Case "Week 2"
                If Split(config_date, "|")(4) = "" Or Split(config_date, "|")(5) = "" Then
                    MsgBox("end of week 1 or end date of week 2 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If
                If command_search = "" Then
                    command_search = " (deli_date > '" & toSQLDate2(Split(config_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(5)) & "') "
                Else
                    command_search = command_search & " and (deli_date > '" & toSQLDate2(Split(config_date, "|")(4)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(5)) & "') "
                End If
            Case "Week 3"
                If Split(config_date, "|")(5) = "" Or Split(config_date, "|")(6) = "" Then
                    MsgBox("end date of week 2 or end date of week 3 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If
                If command_search = "" Then
                    command_search = " (deli_date > '" & toSQLDate2(Split(config_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(6)) & "') "
                Else
                    command_search = command_search & " and (deli_date > '" & toSQLDate2(Split(config_date, "|")(5)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(6)) & "') "
                End If
            Case "Week 4"
                If Split(config_date, "|")(6) = "" Or Split(config_date, "|")(7) = "" Then
                    MsgBox("end date of week 3 or end date of week 4 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If
                If command_search = "" Then
                    command_search = " (deli_date > '" & toSQLDate2(Split(config_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(7)) & "') "
                Else
                    command_search = command_search & " and (deli_date > '" & toSQLDate2(Split(config_date, "|")(6)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(7)) & "') "
                End If
            Case "Week 5"
                If Split(config_date, "|")(7) = "" Or Split(config_date, "|")(8) = "" Then
                    MsgBox("end date of week 4 or end date of week 5 not configure yet", vbInformation, "Information")
                    conn.Close()
                    Exit Sub
                End If
                If command_search = "" Then
                    command_search = " (deli_date > '" & toSQLDate2(Split(config_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(8)) & "') "
                Else
                    command_search = command_search & " and (deli_date > '" & toSQLDate2(Split(config_date, "|")(7)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(8)) & "') "
                End If
            Case "All"
                If command_search = "" Then
                    command_search = " (deli_date >= '" & toSQLDate2(Split(config_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(3)) & "') "
                Else
                    command_search = command_search & " and (deli_date >= '" & toSQLDate2(Split(config_date, "|")(2)) & "' and deli_date <= '" & toSQLDate2(Split(config_date, "|")(3)) & "') "
                End If
        End Select

        conn.Close()

        If ToolStripComboBox1.Tag <> 4 Then
            If command_search = "" Then
                command_search = command_search & " status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            Else
                command_search = command_search & " and status_actual_of_sales = '" & ToolStripComboBox1.Tag & "'"
            End If
        End If

        'menampilkan query pada LIST VIEW
        DataGrid_datafield()

        'mengeksekusi query pada list view
        If command_search <> "" Then command_search = " where " & command_search

        commandsql_umum = "select * from entry_actual_of_sales " & command_search & " order by no_order,deli_date asc "

        commandsql = commandsql_umum & " limit " & limit_awal & "," & interval
        If execute_commandsql(commandsql, "select", "") = "done" Then

        End If


        commandsql_umumqount = "select count(*) from entry_actual_of_sales " & command_search & " order by no_order,deli_date asc "
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        On Error Resume Next
        If ListView1.Items.Count = 0 Then Exit Sub
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

    End Sub


  
End Class
