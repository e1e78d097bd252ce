''' <summary>
''' What the entry lists, the detail viewers, the LHI and collection entry and restore_data share:
''' the connection the way every form's konek_database makes it, and a ListView filled from one
''' query.
''' </summary>
Module layar_pelengkap

    ''' <summary>
    ''' As the forms' konek_database: fields 1 to 4 of vndlnx.dll go to connect_database1. conn is
    ''' left closed.
    ''' </summary>
    Function konek_pelengkap() As Boolean
        If cek_file_koneksi("vndlnx.dll") = False Then Return False
        If baca_file_koneksi("vndlnx.dll") = "rusak" Then Return False
        Dim f() As String = Split(baca_file_koneksi("vndlnx.dll"), "|")
        Return connect_database1(f(1), f(2), f(3), f(4))
    End Function

    ''' <summary>
    ''' Fills lv with the rows of sql, whose values are given as @k0, @k1 ... One column per field,
    ''' headed by its name or alias; the item Tag is the first field and each cell's Tag its value
    ''' as read. tegak lists the first row as field/value pairs instead. False without a connection.
    ''' </summary>
    Function isi_listview(ByVal lv As ListView, ByVal sql As String, ByVal kunci() As Object, Optional ByVal tegak As Boolean = False) As Boolean
        lv.Items.Clear()
        lv.Columns.Clear()
        lv.View = View.Details
        lv.FullRowSelect = True
        lv.GridLines = True
        conn.Close()
        If konek_pelengkap() = False Then Return False
        conn.Open()
        Dim cmd As New MySqlCommand(sql, conn)
        For i As Integer = 0 To kunci.Length - 1
            cmd.Parameters.AddWithValue("@k" & i, kunci(i))
        Next
        Dim rd As MySqlDataReader = cmd.ExecuteReader
        If tegak Then
            lv.Columns.Add("Field", 180)
            lv.Columns.Add("Value", 320)
            If rd.Read Then
                For i As Integer = 0 To rd.FieldCount - 1
                    lv.Items.Add(rd.GetName(i)).SubItems.Add(nilai_teks(rd.GetValue(i)))
                Next
            End If
        Else
            For i As Integer = 0 To rd.FieldCount - 1
                lv.Columns.Add(rd.GetName(i), 110)
            Next
            While rd.Read
                Dim item As ListViewItem = lv.Items.Add(nilai_teks(rd.GetValue(0)))
                item.Tag = rd.GetValue(0)
                item.SubItems(0).Tag = rd.GetValue(0)
                For i As Integer = 1 To rd.FieldCount - 1
                    item.SubItems.Add(nilai_teks(rd.GetValue(i))).Tag = rd.GetValue(i)
                Next
                ' Blue and white rows, as on the program's lists.
                If item.Index Mod 2 = 0 Then item.BackColor = Color.FromArgb(223, 237, 254)
            End While
        End If
        rd.Close()
        cmd.Dispose()
        conn.Close()
        Return True
    End Function

    ''' <summary>
    ''' Dates as dd/MM/yyyy, amounts through format_currency, pictures and NULL as "".
    ''' </summary>
    Function nilai_teks(ByVal v As Object) As String
        If IsDBNull(v) OrElse TypeOf v Is Byte() Then Return ""
        If TypeOf v Is Date Then Return Format(v, "dd/MM/yyyy")
        If TypeOf v Is Decimal OrElse TypeOf v Is Double Then Return format_currency(CStr(Int(v)))
        Return CStr(v)
    End Function

    ''' <summary>
    ''' Runs one statement on an open conn with its values as @k0, @k1 ...; gives the first value
    ''' it returns (a count), Nothing for a change.
    ''' </summary>
    Function jalankan_sql(ByVal sql As String, ByVal ParamArray kunci() As Object) As Object
        Dim cmd As New MySqlCommand(sql, conn)
        For i As Integer = 0 To kunci.Length - 1
            cmd.Parameters.AddWithValue("@k" & i, kunci(i))
        Next
        jalankan_sql = cmd.ExecuteScalar
        cmd.Dispose()
    End Function

End Module
