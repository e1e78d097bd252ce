' Formats dates as zero-padded SQL text and reloads the ListView with one page of billing_pra rows
' whose status_billing is '0'. refreshall rebuilds the columns, then selects every such row for
' branch ADM, or otherwise only sales orders prefixed with the branch code. It pages the rows with
' limit_awal and interval through execute_commandsql, then runs a matching count in "navigasi"
' mode.
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar
Partial Public Class process_billing_pra_posting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds "year-month-day hour:minute:second"; month 3 and hour 9 become "03" and "09", while
    ''' the year is left unpadded.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim tahun, bulan, tanggal, jam, menit, detik As String
        tahun = Year(dateInput)
        bulan = Month(dateInput)
        tanggal = Microsoft.VisualBasic.Day(dateInput)
        jam = Hour(dateInput)
        menit = Minute(dateInput)
        detik = Second(dateInput)
        If Len(jam) = 1 Then
            jam = "0" & jam
        ElseIf Len(jam) = 0 Then
            jam = "00"
        End If
        If Len(menit) = 1 Then
            menit = "0" & menit
        ElseIf Len(menit) = 0 Then
            menit = "00"
        End If
        If Len(detik) = 1 Then
            detik = "0" & detik
        ElseIf Len(detik) = 0 Then
            detik = "00"
        End If
        If Len(tanggal) = 1 Then
            tanggal = "0" & tanggal
        ElseIf Len(tanggal) = 0 Then
            tanggal = "00"
        End If
        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If

        Dim waktu = tahun & "-" & bulan & "-" & tanggal & " " & jam & ":" & menit & ":" & detik
        toSQLDate = waktu
        Return toSQLDate
    End Function
    Function refreshall()
        Dim commandsql_umum2 As String = ""
        conn.Close()
        ' Clear also drops the columns, so DataGrid_datafield must run after it.
        ListView1.Clear()
        ' create the columns in the ListView
        Me.DataGrid_datafield()
        ' retrieve our data set
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from billing_pra where status_billing = '0' order by no_order asc"
        Else
            ' The LIKE pattern matches order numbers that start with the branch code and a hyphen.
            commandsql_umum = "select * from billing_pra where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_billing = '0' order by no_order asc"
        End If
        ' Skips limit_awal rows and returns at most interval rows, so 20,10 gives rows 21 to 30.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") = "done" Then
        Else
            Return False
        End If

        Call billing_pra_Active_True()
        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from billing_pra where status_billing = '0' order by no_order asc"
        Else
            commandsql_umumqount = "select count(*)  from billing_pra where nomor_sales_order like '" & MySqlHelper.EscapeString(kode_branc) & "-%' and status_billing = '0' order by no_order asc"
        End If
        ' The count has no limit, so navigation sees the full total.
        Call execute_commandsql(commandsql_umumqount, "navigasi", "")

        Return True
    End Function
End Class
