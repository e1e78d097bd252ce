Imports MySql.Data.MySqlClient

Partial Public Class process_actual_of_sales_posting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads to six characters with leading zeros, so 42 becomes "000042"; numbers of six or more
    ''' digits come back unchanged.
    ''' </summary>
    Public Function format_nomor_urut(ByVal nomor_urt As Integer)
        Dim id As String = ""
        Dim c As Integer = Len(CStr(nomor_urt))
        For i = c To 5
            id = id & "0"
        Next
        Return id & CStr(nomor_urt)
    End Function
    Public Function toSQLDate(ByVal dateInput)
        Dim hh As String = Year(dateInput)
        Dim nn As String = Month(dateInput)
        Dim dd As String = Microsoft.VisualBasic.Day(dateInput)
        Dim aa As String = Hour(dateInput)
        Dim bb As String = Minute(dateInput)
        Dim cc As String = Second(dateInput)
        If Len(aa) = 1 Then
            aa = "0" & aa
        ElseIf Len(aa) = 0 Then
            aa = "00"
        End If

        If Len(bb) = 1 Then
            bb = "0" & bb
        ElseIf Len(bb) = 0 Then
            bb = "00"
        End If

        If Len(cc) = 1 Then
            cc = "0" & cc
        ElseIf Len(cc) = 0 Then
            cc = "00"
        End If
        If Len(dd) = 1 Then
            dd = "0" & dd
        ElseIf Len(dd) = 0 Then
            dd = "00"
        End If
        If Len(nn) = 1 Then
            nn = "0" & nn
        ElseIf Len(nn) = 0 Then
            nn = "00"
        End If
        ' Gives "yyyy-MM-dd HH:mm:ss", for example "2024-03-05 07:09:00".
        Dim hasil = hh & "-" & nn & "-" & dd & " " & aa & ":" & bb & ":" & cc
        toSQLDate = hasil
    End Function
    Public Function refreshall()
        Dim commandsq As String = ""
        connect.conn.Close()
        ListView1.Clear()
        DataGrid_datafield()

        ' Backslashes are doubled as well as quotes, because MySQL treats a backslash as an escape
        ' and a trailing one would otherwise consume the closing quote.
        Dim kode_branc_aman As String = Replace(Replace(kode_branc, "\", "\\"), "'", "''")

        If kode_branc = "ADM" Then
            commandsql_umum = "select * from entry_actual_of_sales where status_actual_of_sales = '0' order by no_order asc"
        Else
            commandsql_umum = "select * from entry_actual_of_sales where nomor_sales_order like '" & kode_branc_aman & "-%' and status_actual_of_sales = '0' order by no_order asc"
        End If

        ' MySQL reads this as offset then row count, so limit_awal 20 and interval 10 fetch rows
        ' 21 to 30.
        commandsq = commandsql_umum & " limit " & limit_awal & "," & interval
        Dim nilai_return As String = execute_commandsql(commandsq, "select", "")
        If nilai_return = "done" Then
        Else
            Return False
        End If
        entry_actual_of_sales_Active_True()

        If kode_branc = "ADM" Then
            commandsql_umumqount = "select count(*)  from entry_actual_of_sales where status_actual_of_sales = '0' order by no_order asc"
        Else
            ' Uses the same filter as the page query but without a limit, so the pager counts
            ' every matching entry.
            commandsql_umumqount = "select count(*)  from entry_actual_of_sales where nomor_sales_order like '" & kode_branc_aman & "-%' and status_actual_of_sales = '0' order by no_order asc"
        End If

        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function
End Class
