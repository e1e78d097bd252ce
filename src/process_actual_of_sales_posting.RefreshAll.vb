' Loads one page of unposted actual-of-sales entries from MySQL into the list view, with helpers
' that zero-pad order numbers and format date values as SQL datetime text. refreshall closes the
' shared connection, clears the list and rebuilds its columns, then runs the page query through
' execute_commandsql, followed by a matching count query for navigation.
Imports MySql.Data.MySqlClient

Partial Public Class process_actual_of_sales_posting
    Inherits System.Windows.Forms.Form

    Public Function format_nomor_urut(ByVal nomor_urt As Integer)
        Dim id As String = ""
        Dim c As Integer = Len(CStr(nomor_urt))
        ' Pads to six digits: 42 has c = 2, so i runs 2 to 5, adding four zeros to give "000042";
        ' numbers of six or more digits are returned unchanged.
        For i = c To 5
            id = id & "0"
        Next
        Return id & CStr(nomor_urt)
    End Function
    Public Function toSQLDate(ByVal dateInput)
        Dim tahun As String = Year(dateInput)
        Dim bulan As String = Month(dateInput)
        Dim hari As String = Microsoft.VisualBasic.Day(dateInput)
        Dim jam As String = Hour(dateInput)
        Dim menit As String = Minute(dateInput)
        Dim detik As String = Second(dateInput)
        ' Every part except the year is padded to two digits, so hour 7 becomes "07".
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
        If Len(hari) = 1 Then
            hari = "0" & hari
        ElseIf Len(hari) = 0 Then
            hari = "00"
        End If
        If Len(bulan) = 1 Then
            bulan = "0" & bulan
        ElseIf Len(bulan) = 0 Then
            bulan = "00"
        End If
        Dim hasil = tahun & "-" & bulan & "-" & hari & " " & jam & ":" & menit & ":" & detik
        toSQLDate = hasil
    End Function
    Public Function refreshall()
        Dim commandsq As String = ""
        connect.conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        ' Doubling backslashes and single quotes keeps the branch code inside the quoted LIKE
        ' literal.
        Dim kode_branc_aman As String = Replace(Replace(kode_branc, "\", "\\"), "'", "''")

        ' ADM sees every branch; other branches see only orders numbered with their code followed
        ' by a hyphen.
        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_actual_of_sales where status_actual_of_sales = '0' order by no_order asc"
        Else
            commandsql_umum = "select * from entry_actual_of_sales where nomor_sales_order like '" & kode_branc_aman & "-%' and status_actual_of_sales = '0' order by no_order asc"
        End If

        ' MySQL LIMIT offset,count selects the current page.
        commandsq = commandsql_umum & " limit " & limit_awal & "," & interval
        Dim nilai_return As String = execute_commandsql(commandsq, "select", "")
        If nilai_return = "done" Then
        Else
            ' Any result other than "done" skips activation and the count query.
            Return False
        End If
        entry_actual_of_sales_Active_True()

        If kode_branc = "ADM" Then
            ' Uses the same filter as the page query, so the total matches the rows being paged.
            commandsql_umumqount = "select count(*)  from entry_actual_of_sales where status_actual_of_sales = '0' order by no_order asc"
        Else
            commandsql_umumqount = "select count(*)  from entry_actual_of_sales where nomor_sales_order like '" & kode_branc_aman & "-%' and status_actual_of_sales = '0' order by no_order asc"
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
End Class
