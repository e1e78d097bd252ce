' Looks up single records and small totals in MySQL tables through the shared connection conn2 and
' returns them as pipe-delimited strings, alongside helpers for sequence numbers, audit logging,
' month names, SQL date text, host addresses and currency text. Most lookups share one shape: open
' conn2 if needed, run a count query, and only when it is nonzero run a select capped at one row
' that builds "1|field|field..."; otherwise a preset string led by "0" comes back unchanged.
' Callers split the result on "|" and must test element 0 before trusting the others. Every
' database function closes conn2 on a normal return, so no caller can rely on it staying open
' across calls. Input values are bound as parameters everywhere except province_detail2, which
' inlines its Integer argument.
Imports MySql.Data.MySqlClient
''' <summary>
''' As a Module, its functions are reachable from anywhere in the project without qualification; it
''' declares no fields of its own, so the only state the functions share is conn2 and the rows in
''' the database.
''' </summary>
Module global1

    ''' <summary>
    ''' Gets the sales_asm name for an asm_code. A hit returns "1|" plus asm_name, for example "1|"
    ''' followed by the stored name. A miss returns "0|". Both split into two elements, so index 1
    ''' can always be read, but it is empty on a miss.
    ''' </summary>
    Function asm_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        ' Preset miss value. It is overwritten only inside the reader loop, so any path that reads
        ' no row returns it as is.
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_asm"
        ' Opening only when conn2 is not already open lets callers arrive with it in either state.
        ' The Close near the end runs on every normal return, so conn2 is always left closed
        ' afterwards.
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        ' This count covers the whole table and ignores code. It only skips the lookup when
        ' sales_asm is empty. A code that matches nothing still reaches the select, reads no row,
        ' and leaves result at "0|".
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_asm where asm_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            ' AddWithValue sends code as a separate parameter value, so quotes or other characters
            ' inside it cannot change the SQL text.
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            ' Because of limit 1 the loop body runs at most once. GetString throws when the column
            ' holds NULL, so a matched row needs a non-null asm_name for the call to succeed.
            While reader.Read
                result = "1|" & reader.GetString("asm_name")
            End While
            ' A MySqlConnection allows one open reader at a time. The reader must be closed before
            ' conn2 runs another command or is closed.
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        asm_detail = result
    End Function

    ''' <summary>
    ''' Same shape as asm_detail over basecamp, keyed by basecamp_code. The count again checks only
    ''' that the table has rows. A hit gives "1|" plus basecamp_name, and a miss gives "0|".
    ''' </summary>
    Function basecamp_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from basecamp"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from basecamp where basecamp_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("basecamp_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        basecamp_detail = result
    End Function

    ''' <summary>
    ''' Looks up a product by product_code. A hit splits into eight elements: flag, product_name,
    ''' top_shortname, low_shortname, unit, taxable_product, taxable_value, type_product. The miss
    ''' string "0|||||" splits into only six. A caller that reads index 6 or 7 must check element 0
    ''' first.
    ''' </summary>
    Function product_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||"

        sqlCount = "select count(*) from product"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        ' As in asm_detail, this count is over the whole product table. A nonzero count does not
        ' mean that the code exists; only a row read below changes result.
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from product where product_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' The field order here fixes the meaning of each index for callers. Inserting or
                ' reordering a field shifts every later index in all the places that split this
                ' string.
                result = "1|" & reader.GetString("product_name") & "|" & reader.GetString("top_shortname") & "|" & reader.GetString("low_shortname") & "|" & reader.GetString("unit") & "|" & reader.GetString("taxable_product") & "|" & reader.GetString("taxable_value") & "|" & reader.GetString("type_product")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        product_detail = result
    End Function

    ''' <summary>
    ''' Same lookup and result layout as product_detail, read from warehouse_product. Indexes mean
    ''' the same in both functions, so callers can treat either result the same way.
    ''' </summary>
    Function product_warehouse_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||"

        sqlCount = "select count(*) from warehouse_product"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_product where product_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("product_name") & "|" & reader.GetString("top_shortname") & "|" & reader.GetString("low_shortname") & "|" & reader.GetString("unit") & "|" & reader.GetString("taxable_product") & "|" & reader.GetString("taxable_value") & "|" & reader.GetString("type_product")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        product_warehouse_detail = result
    End Function

    ''' <summary>
    ''' Looks up a payment term by term_code. A hit gives six elements: flag, term_name,
    ''' installment, install_interval, interval_unit, note. The miss string "0|||||" also splits
    ''' into six, so every index is readable either way. On a miss, all fields after the flag are
    ''' empty.
    ''' </summary>
    Function term_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||"

        sqlCount = "select count(*) from term"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from term where term_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' Every value is read with GetString, so numeric columns such as installment come
                ' back as text and the caller must convert them. A "|" stored inside note would
                ' add extra elements to the split.
                result = "1|" & reader.GetString("term_name") & "|" & reader.GetString("installment") & "|" & reader.GetString("install_interval") & "|" & reader.GetString("interval_unit") & "|" & reader.GetString("note")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        term_detail = result
    End Function

    ''' <summary>
    ''' Mirror of term_detail over warehouse_term, with the same six-element layout and the same
    ''' unfiltered count guard.
    ''' </summary>
    Function term_warehouse_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||"

        sqlCount = "select count(*) from warehouse_term"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_term where term_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("term_name") & "|" & reader.GetString("installment") & "|" & reader.GetString("install_interval") & "|" & reader.GetString("interval_unit") & "|" & reader.GetString("note")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        term_warehouse_detail = result
    End Function

    ''' <summary>
    ''' Looks up operation_spv by spv_code and returns "1|" plus spv_name, or "0|". The count guard
    ''' is over the whole table, as in asm_detail.
    ''' </summary>
    Function spv_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_spv"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_spv where spv_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("spv_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        spv_detail = result
    End Function

    ''' <summary>
    ''' Looks up warehouse_supervisor by supervisor_code and returns "1|" plus supervisor_name, or
    ''' "0|". Same unfiltered count guard as spv_detail.
    ''' </summary>
    Function spv_warehouse(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_supervisor"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_supervisor where supervisor_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("supervisor_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        spv_warehouse = result
    End Function

    ''' <summary>
    ''' Looks up sales_tm by kode_tm and returns "1|" plus nama_tm, or "0|". From here on, the count
    ''' query carries the same filter as the select, so a zero count really means the code has no
    ''' row.
    ''' </summary>
    Function tm_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_tm where kode_tm = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        ' The parameter is bound on the count command itself. Each MySqlCommand owns its own
        ' Parameters collection, so the select built below must bind @code again.
        cmd.Parameters.AddWithValue("@code", code)
        ' A nonzero count can be larger than 1 if kode_tm repeats. The select still reads one row,
        ' and which duplicate comes back is left to the server because there is no ORDER BY.
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_tm where kode_tm = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_tm")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        tm_detail = result
    End Function

    ''' <summary>
    ''' Runs the same two queries and builds the same result as tm_detail. The two are separate
    ''' copies, so a change to one does not reach the other.
    ''' </summary>
    Function tm_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_tm where kode_tm = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_tm where kode_tm = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_tm")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        tm_detail2 = result
    End Function

    ''' <summary>
    ''' Returns the operation_coordinator name only when all four values match the same row:
    ''' kode_spv, kode_provinsi, kode_kabupaten and kode_coordinator. A correct coordinator code
    ''' under the wrong supervisor or region gives "0|". Result: "1|" plus nama_coordinator.
    ''' </summary>
    Function coordinator_detail(ByVal code As String, ByVal province_code As String, ByVal kabupaten_code As String, ByVal spv_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_coordinator where kode_spv = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_coordinator = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        ' Parameters bind by name, not position. The order of these four AddWithValue calls does
        ' not matter, but each @name used in the SQL must be added, or the query fails.
        cmd.Parameters.AddWithValue("@spv_code", spv_code)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_coordinator where kode_spv = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_coordinator = @code limit 1"
            ' A new command is built for the select, so all four parameters are added again.
            ' Leaving any of them out would make the select fail even though the count succeeded.
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@spv_code", spv_code)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_coordinator")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        coordinator_detail = result
    End Function

    ''' <summary>
    ''' Matches on kode_coordinator alone. If the same code exists under several supervisors or
    ''' regions, the count passes and the name of whichever row the server returns first comes back.
    ''' </summary>
    Function coordinator_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_coordinator where kode_coordinator = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_coordinator where kode_coordinator = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_coordinator")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        coordinator_detail2 = result
    End Function

    ''' <summary>
    ''' Looks up warehouse_coordinator by kode_coordinator and returns "1|" plus nama_coordinator,
    ''' or "0|". Uses the filtered count.
    ''' </summary>
    Function coordinator_warehouse_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_coordinator where kode_coordinator = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_coordinator where kode_coordinator = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_coordinator")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        coordinator_warehouse_detail2 = result
    End Function

    ''' <summary>
    ''' Looks up warehouse_staff by staff_code and returns "1|" plus staff_name, or "0|". Uses the
    ''' filtered count.
    ''' </summary>
    Function staff_warehouse_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_staff where staff_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_staff where staff_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("staff_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        staff_warehouse_detail2 = result
    End Function

    ''' <summary>
    ''' Reads warehouse_deliveryman, which is a different table from the one read by
    ''' deliveryman_detail. The two functions can disagree for the same code. Result: "1|" plus
    ''' deliveryman_name, or "0|".
    ''' </summary>
    Function deliveryman_warehouse(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_deliveryman where deliveryman_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_deliveryman where deliveryman_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("deliveryman_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        deliveryman_warehouse = result
    End Function

    ''' <summary>
    ''' Looks up warehouse_driver by driver_code and returns "1|" plus driver_name, or "0|". Uses
    ''' the filtered count.
    ''' </summary>
    Function driver_warehouse(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_driver where driver_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_driver where driver_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("driver_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        driver_warehouse = result
    End Function

    ''' <summary>
    ''' Looks up warehouse_expedisi by expedisi_code and returns "1|" plus expedisi_name, or "0|".
    ''' Uses the filtered count.
    ''' </summary>
    Function expedisi_warehouse(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_expedisi where expedisi_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_expedisi where expedisi_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("expedisi_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        expedisi_warehouse = result
    End Function

    ''' <summary>
    ''' The argument names do not match the columns they filter. spv_code is compared with kode_asm,
    ''' coordinator_code with kode_tm, province_code with kode_provinsi, kabupaten_code with
    ''' kode_kabupaten, and code with kode_db. All five must match one sales_db row. Result: "1|"
    ''' plus nama_db, or "0|".
    ''' </summary>
    Function db_detail(ByVal code As String, ByVal province_code As String, ByVal kabupaten_code As String, ByVal spv_code As String, ByVal coordinator_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        ' Changing a parameter name here means changing it in three places: this count SQL, the
        ' select SQL, and both sets of AddWithValue calls. Otherwise one of the two commands
        ' fails.
        sqlCount = "select count(*) from sales_db where kode_asm = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_tm = @coordinator_code and kode_db = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@spv_code", spv_code)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_db where kode_asm = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_tm = @coordinator_code and kode_db = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@spv_code", spv_code)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_db")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        db_detail = result
    End Function

    ''' <summary>
    ''' Looks up sales_db by kode_db alone. With duplicate codes in different regions, one arbitrary
    ''' row's nama_db is returned.
    ''' </summary>
    Function db_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_db where kode_db = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_db where kode_db = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_db")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        db_detail2 = result
    End Function

    ''' <summary>
    ''' Here the names do line up with the columns: kode_spv, kode_provinsi, kode_kabupaten,
    ''' kode_coordinator and kode_verificator must all match one operation_verificator row. Result:
    ''' "1|" plus nama_verificator, or "0|".
    ''' </summary>
    Function verificator_detail(ByVal code As String, ByVal province_code As String, ByVal kabupaten_code As String, ByVal spv_code As String, ByVal coordinator_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_verificator where kode_spv = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_coordinator = @coordinator_code and kode_verificator = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@spv_code", spv_code)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_verificator where kode_spv = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_coordinator = @coordinator_code and kode_verificator = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@spv_code", spv_code)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_verificator")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        verificator_detail = result
    End Function

    ''' <summary>
    ''' Matches operation_verificator on kode_verificator only, with no regional narrowing. Result:
    ''' "1|" plus nama_verificator, or "0|".
    ''' </summary>
    Function verificator_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_verificator where kode_verificator = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_verificator where kode_verificator = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_verificator")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        verificator_detail2 = result
    End Function

    ''' <summary>
    ''' Looks up warehouse_verificator by verificator_code. Note the column order of the name,
    ''' verificator_code, which is the reverse of kode_verificator in the operation table. Result:
    ''' "1|" plus verificator_name, or "0|".
    ''' </summary>
    Function verificator_warehouse_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_verificator where verificator_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_verificator where verificator_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("verificator_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        verificator_warehouse_detail2 = result
    End Function

    ''' <summary>
    ''' Same queries and result as verificator_warehouse_detail2. These are independent copies.
    ''' </summary>
    Function verificator_warehouse(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_verificator where verificator_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_verificator where verificator_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("verificator_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        verificator_warehouse = result
    End Function

    ''' <summary>
    ''' Six filters on sales_pd, again with mismatched names. spv_code is compared with kode_asm,
    ''' coordinator_code with kode_tm, and verificator_code with kode_db. The code itself is
    ''' compared with kode_pd, alongside the province and kabupaten columns. Only a row matching all
    ''' six gives "1|" plus nama_pd.
    ''' </summary>
    Function pd_detail(ByVal code As String, ByVal province_code As String, ByVal kabupaten_code As String, ByVal spv_code As String, ByVal coordinator_code As String, ByVal verificator_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_pd where kode_asm = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_tm = @coordinator_code and kode_db = @verificator_code and kode_pd = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@spv_code", spv_code)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
        cmd.Parameters.AddWithValue("@verificator_code", verificator_code)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_pd where kode_asm = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_tm = @coordinator_code and kode_db = @verificator_code and kode_pd = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@spv_code", spv_code)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
            cmd.Parameters.AddWithValue("@verificator_code", verificator_code)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_pd")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        pd_detail = result
    End Function

    ''' <summary>
    ''' Looks up sales_pd by kode_pd only. Result: "1|" plus nama_pd, or "0|".
    ''' </summary>
    Function pd_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_pd where kode_pd = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_pd where kode_pd = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_pd")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        pd_detail2 = result
    End Function

    ''' <summary>
    ''' Looks up sales_canvas by canvas_code. Result: "1|" plus canvas_name, or "0|".
    ''' </summary>
    Function canvas_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_canvas where canvas_code = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_canvas where canvas_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("canvas_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        canvas_detail = result
    End Function

    ''' <summary>
    ''' All five values must match one operation_collector row: kode_spv, kode_provinsi,
    ''' kode_kabupaten, kode_coordinator and kode_collector. The doubled space before "and
    ''' kode_collector" has no effect on the query. Result: "1|" plus nama_collector, or "0|".
    ''' </summary>
    Function collector_detail(ByVal code As String, ByVal province_code As String, ByVal kabupaten_code As String, ByVal spv_code As String, ByVal coordinator_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_collector where kode_spv = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_coordinator = @coordinator_code  and kode_collector = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@spv_code", spv_code)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_collector where kode_spv = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_coordinator = @coordinator_code  and kode_collector = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@spv_code", spv_code)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_collector")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        collector_detail = result
    End Function
    ''' <summary>
    ''' Matches operation_collector on kode_collector only. If the code repeats, one arbitrary row's
    ''' name is returned.
    ''' </summary>
    Function collector_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from operation_collector where kode_collector = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from operation_collector where kode_collector = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_collector")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        collector_detail2 = result
    End Function


    ''' <summary>
    ''' Looks up warehouse_collector by kode_collector. Result: "1|" plus nama_collector, or "0|".
    ''' </summary>
    Function collector_warehouse_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_collector where kode_collector = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_collector where kode_collector = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_collector")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        collector_warehouse_detail2 = result
    End Function


    ''' <summary>
    ''' Same mapping as db_detail. spv_code filters kode_asm, coordinator_code filters kode_tm, and
    ''' code filters kode_twoinone, together with the province and kabupaten columns of
    ''' sales_twoinone. Result: "1|" plus nama_twoinone, or "0|".
    ''' </summary>
    Function twoinone_detail(ByVal code As String, ByVal province_code As String, ByVal kabupaten_code As String, ByVal spv_code As String, ByVal coordinator_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_twoinone where kode_asm = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_tm = @coordinator_code and kode_twoinone = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@spv_code", spv_code)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_twoinone where kode_asm = @spv_code and kode_provinsi = @province_code and kode_kabupaten = @kabupaten_code and kode_tm = @coordinator_code and kode_twoinone = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@spv_code", spv_code)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@coordinator_code", coordinator_code)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_twoinone")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        twoinone_detail = result
    End Function

    ''' <summary>
    ''' Looks up sales_twoinone by kode_twoinone alone. Result: "1|" plus nama_twoinone, or "0|".
    ''' </summary>
    Function twoinone_detail2(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from sales_twoinone where kode_twoinone = @code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from sales_twoinone where kode_twoinone = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_twoinone")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        twoinone_detail2 = result
    End Function

    ''' <summary>
    ''' Looks up a customer by customer_code across all branches. A hit splits into ten elements:
    ''' flag, customer_name_mrs, customer_name_mr, address1, address2, location_code, kode_provinsi,
    ''' kode_kabupaten, kode_kecamatan, kode_desa.
    ''' </summary>
    Function customer_detail(ByVal code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||||||||||"

        sqlCount = "select count(*) from customer where customer_code = @code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from customer where customer_code = @code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' Addresses are free text. A "|" typed into address1 or address2 would add
                ' elements and shift every later index, including the region codes at 6 to 9.
                result = "1|" & reader.GetString("customer_name_mrs") & "|" & reader.GetString("customer_name_mr") & "|" & reader.GetString("address1") & "|" & reader.GetString("address2") & "|" & reader.GetString("location_code") & "|" & reader.GetString("kode_provinsi") & "|" & reader.GetString("kode_kabupaten") & "|" & reader.GetString("kode_kecamatan") & "|" & reader.GetString("kode_desa")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        customer_detail = result
    End Function


    ''' <summary>
    ''' Same ten-element result as customer_detail, but only when the row's cabang also equals cab.
    ''' The same customer_code under another branch gives the miss string.
    ''' </summary>
    Function customer_detail2(ByVal code As String, ByVal cab As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||||||||||"

        sqlCount = "select count(*) from customer where customer_code = @code and cabang = @cab"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@code", code)
        cmd.Parameters.AddWithValue("@cab", cab)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from customer where customer_code = @code and cabang = @cab limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@code", code)
            cmd.Parameters.AddWithValue("@cab", cab)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("customer_name_mrs") & "|" & reader.GetString("customer_name_mr") & "|" & reader.GetString("address1") & "|" & reader.GetString("address2") & "|" & reader.GetString("location_code") & "|" & reader.GetString("kode_provinsi") & "|" & reader.GetString("kode_kabupaten") & "|" & reader.GetString("kode_kecamatan") & "|" & reader.GetString("kode_desa")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        customer_detail2 = result
    End Function

    ''' <summary>
    ''' Reads an entry_sales_order header by its nomor. A hit has fifteen elements: 0 flag, 1
    ''' customer_code, 2 asm_code, 3 no_order, 4 deli_date, 5 order_date, 6 tm_code, 7 db_code, 8
    ''' twoinone_code, 9 pd_code, 10 canvas_code, 11 status_sales_order, 12 taxable, 13 diskon, 14
    ''' total.
    ''' </summary>
    Function sp_detail(ByVal nomor As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||||||||||"

        sqlCount = "select count(*) from entry_sales_order where nomor = @nomor "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor", nomor)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from entry_sales_order where nomor = @nomor limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor", nomor)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' Dates and amounts arrive as the text GetString produces, not as typed values.
                ' Callers that compute with diskon or total must convert them themselves.
                result = "1|" & reader.GetString("customer_code") & "|" & reader.GetString("asm_code") & "|" & reader.GetString("no_order") & "|" & reader.GetString("deli_date") & "|" & reader.GetString("order_date") & "|" & reader.GetString("tm_code") & "|" & reader.GetString("db_code") & "|" & reader.GetString("twoinone_code") & "|" & reader.GetString("pd_code") & "|" & reader.GetString("canvas_code") & "|" & reader.GetString("status_sales_order") & "|" & reader.GetString("taxable") & "|" & reader.GetString("diskon") & "|" & reader.GetString("total")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        sp_detail = result
    End Function

    ''' <summary>
    ''' Reads entry_warehouse_approve_branch, where the argument is matched against
    ''' nomor_warehouse_order. The fifteen elements are: 1 company_code, 2 area_pengiriman, 3
    ''' no_order, 4 deli_date, 5 order_date, 6 supervisor_code, 7 staff_code, 8 verificator_code, 9
    ''' deliveryman_code, 10 driver_code, 11 status_approve_branch, 12 dp, 13 diskon, 14 total.
    ''' </summary>
    Function sp_warehouse_detail(ByVal nomor As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||||||||||"

        sqlCount = "select count(*) from entry_warehouse_approve_branch where nomor_warehouse_order = @nomor "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor", nomor)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from entry_warehouse_approve_branch where nomor_warehouse_order = @nomor limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor", nomor)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("company_code") & "|" & reader.GetString("area_pengiriman") & "|" & reader.GetString("no_order") & "|" & reader.GetString("deli_date") & "|" & reader.GetString("order_date") & "|" & reader.GetString("supervisor_code") & "|" & reader.GetString("staff_code") & "|" & reader.GetString("verificator_code") & "|" & reader.GetString("deliveryman_code") & "|" & reader.GetString("driver_code") & "|" & reader.GetString("status_approve_branch") & "|" & reader.GetString("dp") & "|" & reader.GetString("diskon") & "|" & reader.GetString("total")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        sp_warehouse_detail = result
    End Function

    ''' <summary>
    ''' Finds a sales order by no_order within one branch. The branch is identified by the prefix of
    ''' nomor, which must be cabang followed by a hyphen. The layout is the same fifteen elements as
    ''' sp_detail.
    ''' </summary>
    Function sp_detail2(ByVal nomor_order As String, ByVal cabang As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||||||||||"

        ' The hyphen is what stops one branch code from matching another that starts with it. With
        ' cabang "A1", the pattern is "A1-%". It matches nomor "A1-7" but not "A10-7".
        sqlCount = "select count(*) from entry_sales_order where no_order = @nomor_order and nomor like concat(@cabang, '-%')"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor_order", nomor_order)
        cmd.Parameters.AddWithValue("@cabang", cabang)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from entry_sales_order where no_order = @nomor_order and nomor like concat(@cabang, '-%') limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor_order", nomor_order)
            cmd.Parameters.AddWithValue("@cabang", cabang)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("customer_code") & "|" & reader.GetString("asm_code") & "|" & reader.GetString("no_order") & "|" & reader.GetString("deli_date") & "|" & reader.GetString("order_date") & "|" & reader.GetString("tm_code") & "|" & reader.GetString("db_code") & "|" & reader.GetString("twoinone_code") & "|" & reader.GetString("pd_code") & "|" & reader.GetString("canvas_code") & "|" & reader.GetString("status_sales_order") & "|" & reader.GetString("taxable") & "|" & reader.GetString("diskon") & "|" & reader.GetString("total")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        sp_detail2 = result
    End Function

    ''' <summary>
    ''' Totals the pay column of the entry_collection_item rows that carry this nomor_lhi. A hit
    ''' returns "1|" plus the sum as text. With no rows the preset string comes back, and its
    ''' element 1 is "0", so index 1 reads as zero in both cases.
    ''' </summary>
    Function collection_LHI_detail(ByVal nomor As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0|0|||||||||||||"

        sqlCount = "select count(*) from entry_collection_item where nomor_lhi = @nomor "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor", nomor)
        If cmd.ExecuteScalar <> 0 Then
            ' The aggregate without GROUP BY already yields exactly one row, so limit 1 changes
            ' nothing here. Because the count guard passed, at least one item exists, but a NULL
            ' in every pay value would make the sum NULL and GetString would throw.
            sql = "select sum(pay) as total from entry_collection_item where nomor_lhi = @nomor limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor", nomor)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("total")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        collection_LHI_detail = result
    End Function

    ''' <summary>
    ''' Same as collection_LHI_detail over entry_warehouse_collection_item. It returns "1|" plus the
    ''' sum of pay, or a preset string whose element 1 is "0".
    ''' </summary>
    Function warehouse_collection_LHI_detail(ByVal nomor As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0||||||||||||||"

        sqlCount = "select count(*) from entry_warehouse_collection_item where nomor_lhi = @nomor "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor", nomor)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select sum(pay) as total from entry_warehouse_collection_item where nomor_lhi = @nomor limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor", nomor)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("total")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        warehouse_collection_LHI_detail = result
    End Function

    ''' <summary>
    ''' Sums outstanding, not pay, over the entry_lembar_hasil_inkaso_item rows of one nomor_lhi.
    ''' Example: three items of 100, 250 and 0 give "1|350" (the exact text depends on the column's
    ''' decimal format).
    ''' </summary>
    Function LHI_detail(ByVal nomor As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0||||||||||||||"

        sqlCount = "select count(*) from entry_lembar_hasil_inkaso_item where nomor_lhi = @nomor "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor", nomor)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select sum(outstanding) as total from entry_lembar_hasil_inkaso_item where nomor_lhi = @nomor limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor", nomor)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("total")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        LHI_detail = result
    End Function


    ''' <summary>
    ''' Reads an entry_post_verification_order by nomor. A hit gives thirteen elements: 1 no_order,
    ''' 2 spv_code, 3 province_code, 4 kabupaten_code, 5 coordinator_code, 6 verificator_code, 7
    ''' collector_code, 8 veri_date, 9 due_date, 10 memo_code, 11 status_post_verificator, 12 note.
    ''' </summary>
    Function post_veri_detail(ByVal nomor As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||||||||||||||"

        sqlCount = "select count(*) from entry_post_verification_order where nomor = @nomor "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@nomor", nomor)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from entry_post_verification_order where nomor = @nomor limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@nomor", nomor)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("no_order") & "|" & reader.GetString("spv_code") & "|" & reader.GetString("province_code") & "|" & reader.GetString("kabupaten_code") & "|" & reader.GetString("coordinator_code") & "|" & reader.GetString("verificator_code") & "|" & reader.GetString("collector_code") & "|" & reader.GetString("veri_date") & "|" & reader.GetString("due_date") & "|" & reader.GetString("memo_code") & "|" & reader.GetString("status_post_verificator") & "|" & reader.GetString("note")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        post_veri_detail = result
    End Function

    ''' <summary>
    ''' Translates a province name into its code and nomor. Example: a matching row gives "1|" plus
    ''' kode_provinsi plus "|" plus nomor. The miss string "0|" has only two elements, so index 2
    ''' exists only on a hit.
    ''' </summary>
    Function province_detail(ByVal province_name As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from master_provinsi where nama_provinsi = @province_name "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_name", province_name)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_provinsi where nama_provinsi = @province_name limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_name", province_name)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("kode_provinsi") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        province_detail = result
    End Function

    ''' <summary>
    ''' Returns the four region codes stored for an area_code: kode_provinsi, kode_kabupaten,
    ''' kode_kecamatan and kode_desa. The miss string "0||||" also splits into five, so callers can
    ''' index 1 to 4 safely. On a miss those elements are empty.
    ''' </summary>
    Function area_detail(ByVal area_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||||"

        sqlCount = "select count(*) from area where area_code = @area_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@area_code", area_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from area where area_code = @area_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@area_code", area_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("kode_provinsi") & "|" & reader.GetString("kode_kabupaten") & "|" & reader.GetString("kode_kecamatan") & "|" & reader.GetString("kode_desa")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        area_detail = result
    End Function

    ''' <summary>
    ''' The reverse of province_detail. It takes kode_provinsi and returns "1|" plus nama_provinsi
    ''' plus "|" plus nomor, or "0|".
    ''' </summary>
    Function province_detail1(ByVal province_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from master_provinsi where kode_provinsi = @province_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_provinsi where kode_provinsi = @province_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_provinsi") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        province_detail1 = result
    End Function

    ''' <summary>
    ''' Looks up master_provinsi by its numeric nomor. It returns "1|" plus kode_provinsi plus "|"
    ''' plus nama_provinsi, which is the third way to reach the same row after the name and the
    ''' code.
    ''' </summary>
    Function province_detail2(ByVal nomor As Integer) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        ' Because nomor is an Integer, the text spliced into the SQL is just its decimal digits,
        ' with an optional minus sign. This is why no parameter is bound on either command in this
        ' function.
        sqlCount = "select count(*) from master_provinsi where nomor = " & nomor
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_provinsi where nomor = " & nomor & " limit 1"
            cmd = New MySqlCommand(sql, conn2)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("kode_provinsi") & "|" & reader.GetString("nama_provinsi")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        province_detail2 = result
    End Function

    ''' <summary>
    ''' Looks up master_bank by kode_bank and returns "1|" plus nama_bank plus "|" plus nomor, or
    ''' "0|".
    ''' </summary>
    Function bank_detail(ByVal bank_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from master_bank where kode_bank = @bank_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@bank_code", bank_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_bank where kode_bank = @bank_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@bank_code", bank_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_bank") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        bank_detail = result
    End Function

    ''' <summary>
    ''' Finds a kabupaten by name within a province given by name. The comma join plus the
    ''' kode_provinsi equality acts as an inner join, so a kabupaten name that exists only under
    ''' another province does not match. The miss string "0||0" has three elements, with "0" in the
    ''' last.
    ''' </summary>
    Function kabupaten_detail(ByVal province_name As String, ByVal kabupaten_name As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||0"

        ' select * over a join returns the columns of both tables. Any name the tables share, such
        ' as kode_provinsi, appears more than once in the row read below.
        sqlCount = "select count(*) from master_kabupaten,master_provinsi where master_kabupaten.kode_provinsi = master_provinsi.kode_provinsi and master_provinsi.nama_provinsi = @province_name and master_kabupaten.nama_kabupaten = @kabupaten_name "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_name", province_name)
        cmd.Parameters.AddWithValue("@kabupaten_name", kabupaten_name)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_kabupaten,master_provinsi where master_kabupaten.kode_provinsi = master_provinsi.kode_provinsi and master_provinsi.nama_provinsi = @province_name and master_kabupaten.nama_kabupaten = @kabupaten_name limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_name", province_name)
            cmd.Parameters.AddWithValue("@kabupaten_name", kabupaten_name)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' A hit returns "1|" plus kode_kabupaten plus "|" plus nomor. This keeps the same
                ' three-element shape as the miss string.
                result = "1|" & reader.GetString("kode_kabupaten") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        kabupaten_detail = result
    End Function

    ''' <summary>
    ''' The code-based counterpart of kabupaten_detail. Both codes must match a kabupaten joined to
    ''' its province. A hit returns "1|" plus nama_kabupaten plus "|" plus nomor.
    ''' </summary>
    Function kabupaten_detail1(ByVal province_code As String, ByVal kabupaten_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||0"

        sqlCount = "select count(*) from master_kabupaten,master_provinsi where master_kabupaten.kode_provinsi = master_provinsi.kode_provinsi and master_provinsi.kode_provinsi = @province_code and master_kabupaten.kode_kabupaten = @kabupaten_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_kabupaten,master_provinsi where master_kabupaten.kode_provinsi = master_provinsi.kode_provinsi and master_provinsi.kode_provinsi = @province_code and master_kabupaten.kode_kabupaten = @kabupaten_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_kabupaten") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        kabupaten_detail1 = result
    End Function


    ''' <summary>
    ''' Resolves a kecamatan by three names. The kecamatan row is joined to the province through its
    ''' own kode_provinsi and to the kabupaten through kode_kabupaten, and each level is then
    ''' filtered by name. A hit gives "1|" plus kode_kecamatan plus "|" plus nomor, and a miss gives
    ''' "0||0".
    ''' </summary>
    Function kecamatan_detail(ByVal province_name As String, ByVal kabupaten_name As String, ByVal kecamatan_name As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||0"

        sqlCount = "select count(*) from master_kecamatan,master_kabupaten,master_provinsi where master_kecamatan.kode_provinsi = master_provinsi.kode_provinsi and master_kecamatan.kode_kabupaten = master_kabupaten.kode_kabupaten and master_provinsi.nama_provinsi = @province_name and master_kabupaten.nama_kabupaten = @kabupaten_name and master_kecamatan.nama_kecamatan = @kecamatan_name "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_name", province_name)
        cmd.Parameters.AddWithValue("@kabupaten_name", kabupaten_name)
        cmd.Parameters.AddWithValue("@kecamatan_name", kecamatan_name)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_kecamatan,master_kabupaten,master_provinsi where master_kecamatan.kode_provinsi = master_provinsi.kode_provinsi and master_kecamatan.kode_kabupaten = master_kabupaten.kode_kabupaten and master_provinsi.nama_provinsi = @province_name and master_kabupaten.nama_kabupaten = @kabupaten_name and master_kecamatan.nama_kecamatan = @kecamatan_name  limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_name", province_name)
            cmd.Parameters.AddWithValue("@kabupaten_name", kabupaten_name)
            cmd.Parameters.AddWithValue("@kecamatan_name", kecamatan_name)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("kode_kecamatan") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        kecamatan_detail = result
    End Function

    ''' <summary>
    ''' The code-based form of kecamatan_detail. A hit returns "1|" plus nama_kecamatan plus "|"
    ''' plus nomor.
    ''' </summary>
    Function kecamatan_detail1(ByVal province_code As String, ByVal kabupaten_code As String, ByVal kecamatan_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||0"

        sqlCount = "select count(*) from master_kecamatan,master_kabupaten,master_provinsi where master_kecamatan.kode_provinsi = master_provinsi.kode_provinsi and master_kecamatan.kode_kabupaten = master_kabupaten.kode_kabupaten and master_provinsi.kode_provinsi = @province_code and master_kabupaten.kode_kabupaten = @kabupaten_code and master_kecamatan.kode_kecamatan = @kecamatan_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@kecamatan_code", kecamatan_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_kecamatan,master_kabupaten,master_provinsi where master_kecamatan.kode_provinsi = master_provinsi.kode_provinsi and master_kecamatan.kode_kabupaten = master_kabupaten.kode_kabupaten and master_provinsi.kode_provinsi = @province_code and master_kabupaten.kode_kabupaten = @kabupaten_code and master_kecamatan.kode_kecamatan = @kecamatan_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@kecamatan_code", kecamatan_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_kecamatan") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        kecamatan_detail1 = result
    End Function

    ''' <summary>
    ''' Resolves a village by four names. master_desa is joined to the province, kabupaten and
    ''' kecamatan tables through its own three code columns, then each level is filtered by name. A
    ''' hit gives "1|" plus kode_desa plus "|" plus nomor, and a miss gives "0||0".
    ''' </summary>
    Function desa_detail(ByVal province_name As String, ByVal kabupaten_name As String, ByVal kecamatan_name As String, ByVal desa_name As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||0"

        sqlCount = "select count(*) from master_desa,master_kecamatan,master_kabupaten,master_provinsi where master_desa.kode_provinsi = master_provinsi.kode_provinsi and master_desa.kode_kabupaten = master_kabupaten.kode_kabupaten and master_desa.kode_kecamatan = master_kecamatan.kode_kecamatan and master_provinsi.nama_provinsi = @province_name and master_kabupaten.nama_kabupaten = @kabupaten_name and master_kecamatan.nama_kecamatan = @kecamatan_name and master_desa.nama_desa = @desa_name "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_name", province_name)
        cmd.Parameters.AddWithValue("@kabupaten_name", kabupaten_name)
        cmd.Parameters.AddWithValue("@kecamatan_name", kecamatan_name)
        cmd.Parameters.AddWithValue("@desa_name", desa_name)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_desa,master_kecamatan,master_kabupaten,master_provinsi where master_desa.kode_provinsi = master_provinsi.kode_provinsi and master_desa.kode_kabupaten = master_kabupaten.kode_kabupaten and master_desa.kode_kecamatan = master_kecamatan.kode_kecamatan and master_provinsi.nama_provinsi = @province_name and master_kabupaten.nama_kabupaten = @kabupaten_name and master_kecamatan.nama_kecamatan = @kecamatan_name and master_desa.nama_desa = @desa_name limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_name", province_name)
            cmd.Parameters.AddWithValue("@kabupaten_name", kabupaten_name)
            cmd.Parameters.AddWithValue("@kecamatan_name", kecamatan_name)
            cmd.Parameters.AddWithValue("@desa_name", desa_name)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("kode_desa") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        desa_detail = result
    End Function

    ''' <summary>
    ''' The code-based form of desa_detail, where all four codes must line up. A hit gives "1|" plus
    ''' nama_desa plus "|" plus nomor.
    ''' </summary>
    Function desa_detail1(ByVal province_code As String, ByVal kabupaten_code As String, ByVal kecamatan_code As String, ByVal desa_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0||0"

        sqlCount = "select count(*) from master_desa,master_kecamatan,master_kabupaten,master_provinsi where master_desa.kode_provinsi = master_provinsi.kode_provinsi and master_desa.kode_kabupaten = master_kabupaten.kode_kabupaten and master_desa.kode_kecamatan = master_kecamatan.kode_kecamatan and master_provinsi.kode_provinsi = @province_code and master_kabupaten.kode_kabupaten = @kabupaten_code and master_kecamatan.kode_kecamatan = @kecamatan_code and master_desa.kode_desa = @desa_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@province_code", province_code)
        cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
        cmd.Parameters.AddWithValue("@kecamatan_code", kecamatan_code)
        cmd.Parameters.AddWithValue("@desa_code", desa_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from master_desa,master_kecamatan,master_kabupaten,master_provinsi where master_desa.kode_provinsi = master_provinsi.kode_provinsi and master_desa.kode_kabupaten = master_kabupaten.kode_kabupaten and master_desa.kode_kecamatan = master_kecamatan.kode_kecamatan and master_provinsi.kode_provinsi = @province_code and master_kabupaten.kode_kabupaten = @kabupaten_code and master_kecamatan.kode_kecamatan = @kecamatan_code and master_desa.kode_desa = @desa_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@province_code", province_code)
            cmd.Parameters.AddWithValue("@kabupaten_code", kabupaten_code)
            cmd.Parameters.AddWithValue("@kecamatan_code", kecamatan_code)
            cmd.Parameters.AddWithValue("@desa_code", desa_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("nama_desa") & "|" & reader.GetString("nomor")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        desa_detail1 = result
    End Function

    ''' <summary>
    ''' Looks up memo by memo_code. A hit returns "1|" plus the description text, or "0|".
    ''' </summary>
    Function memo_detail(ByVal memo_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from memo where memo_code = @memo_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@memo_code", memo_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from memo where memo_code = @memo_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@memo_code", memo_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("description")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        memo_detail = result
    End Function

    ''' <summary>
    ''' Reads the deliveryman table, not warehouse_deliveryman. A hit gives "1|" plus
    ''' deliveryman_name, or "0|".
    ''' </summary>
    Function deliveryman_detail(ByVal deliveryman_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from deliveryman where deliveryman_code = @deliveryman_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@deliveryman_code", deliveryman_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from deliveryman where deliveryman_code = @deliveryman_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@deliveryman_code", deliveryman_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("deliveryman_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        deliveryman_detail = result
    End Function

    ''' <summary>
    ''' Looks up helper by helper_code. A hit gives "1|" plus helper_name, or "0|".
    ''' </summary>
    Function helper_detail(ByVal helper_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from helper where helper_code = @helper_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@helper_code", helper_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from helper where helper_code = @helper_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@helper_code", helper_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("helper_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        helper_detail = result
    End Function

    ''' <summary>
    ''' Looks up a truck by truck_number. A hit packs two columns into one element as type_of_truck,
    ''' then " / ", then status, so splitting on "|" still gives just two elements. Callers need a
    ''' second split on " / " to separate them.
    ''' </summary>
    Function truck_detail(ByVal truck_number As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from truck where truck_number = @truck_number "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@truck_number", truck_number)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from truck where truck_number = @truck_number limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@truck_number", truck_number)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("type_of_truck") & " / " & reader.GetString("status")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        truck_detail = result
    End Function

    ''' <summary>
    ''' Same combined "type / status" result as truck_detail, read from warehouse_truck.
    ''' </summary>
    Function truck_warehouse_detail(ByVal truck_number As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_truck where truck_number = @truck_number "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@truck_number", truck_number)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from warehouse_truck where truck_number = @truck_number limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@truck_number", truck_number)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("type_of_truck") & " / " & reader.GetString("status")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        truck_warehouse_detail = result
    End Function


    ''' <summary>
    ''' Looks up warehouse by warehouse_code. A hit gives "1|" plus warehouse_name, or "0|". The
    ''' double space after "from" has no effect.
    ''' </summary>
    Function warehouse_detail(ByVal warehouse_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse where warehouse_code = @warehouse_code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@warehouse_code", warehouse_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from  warehouse where warehouse_code = @warehouse_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@warehouse_code", warehouse_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("warehouse_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        warehouse_detail = result
    End Function


    ''' <summary>
    ''' Same lookup as warehouse_detail against warehouse_pusat. A code can exist in one table and
    ''' not the other.
    ''' </summary>
    Function warehouse_pusat_detail(ByVal warehouse_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|"

        sqlCount = "select count(*) from warehouse_pusat where warehouse_code = @warehouse_code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@warehouse_code", warehouse_code)
        If cmd.ExecuteScalar <> 0 Then
            sql = "select *from  warehouse_pusat where warehouse_code = @warehouse_code limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@warehouse_code", warehouse_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = "1|" & reader.GetString("warehouse_name")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        warehouse_pusat_detail = result
    End Function

    ''' <summary>
    ''' Lists the sales items behind one invoice of one customer. billing is joined to
    ''' entry_actual_of_sales_item through nomor_sales_order. The result is "1|n" followed by four
    ''' elements for each row: due_date, product_code, product_name, quantity. Example: n = 2 gives
    ''' 2 + 4 × 2 = 10 elements. The miss string "0|||_" splits into four elements, the last being
    ''' an underscore.
    ''' </summary>
    Function invoice_detail(ByVal customer_code As String, ByVal invoice_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||_"

        sqlCount = "select count(*) from billing,entry_actual_of_sales_item where billing.nomor_sales_order = entry_actual_of_sales_item.nomor and billing.invoice_number = @invoice_code and billing.customer_code = @customer_code"
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@invoice_code", invoice_code)
        cmd.Parameters.AddWithValue("@customer_code", customer_code)
        If cmd.ExecuteScalar <> 0 Then
            ' Running the count a second time puts the joined row count into element 1. Since the
            ' select below has no limit, it normally returns that same number of rows, and callers
            ' can loop from 0 to n − 1, reading index 2 + 4·i onward.
            result = "1|" & cmd.ExecuteScalar
            sql = "select *from  billing,entry_actual_of_sales_item where billing.nomor_sales_order = entry_actual_of_sales_item.nomor and billing.invoice_number = @invoice_code and billing.customer_code = @customer_code"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@invoice_code", invoice_code)
            cmd.Parameters.AddWithValue("@customer_code", customer_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                ' due_date comes from the joined row, so it is repeated in every group of four,
                ' even though all the rows share one invoice.
                result = result & "|" & reader.GetString("due_date") & "|" & reader.GetString("product_code") & "|" & reader.GetString("product_name") & "|" & reader.GetString("quantity")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        invoice_detail = result
    End Function

    ''' <summary>
    ''' Lists every billing row with this invoice_number. The result is "1|n" followed by five
    ''' elements per row: nomor_sales_order, no_order, no_spb, no_ro, no_rpf. Example: one row gives
    ''' 2 + 5 = 7 elements. The miss string "0|||" has four.
    ''' </summary>
    Function invoice_detail2(ByVal invoice_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql, sqlCount As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|||"

        sqlCount = "select count(*) from billing where invoice_number = @invoice_code "
        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        cmd = New MySqlCommand(sqlCount, conn2)
        cmd.Parameters.AddWithValue("@invoice_code", invoice_code)
        If cmd.ExecuteScalar <> 0 Then
            result = "1|" & cmd.ExecuteScalar
            sql = "select * from billing where invoice_number = @invoice_code "
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@invoice_code", invoice_code)
            reader = cmd.ExecuteReader()
            While reader.Read
                result = result & "|" & reader.GetString("nomor_sales_order") & "|" & reader.GetString("no_order") & "|" & reader.GetString("no_spb") & "|" & reader.GetString("no_ro") & "|" & reader.GetString("no_rpf")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        invoice_detail2 = result
    End Function

    ''' <summary>
    ''' Reads the kuitansi and invoice columns of the counter table as "kuitansi|invoice", with no
    ''' leading flag. With an empty table it returns "0|0". Without ORDER BY, if the table ever
    ''' holds several rows, which one is read is left to the server.
    ''' </summary>
    Function couter_inv_kui() As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0"

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from counter limit 1"
        cmd = New MySqlCommand(sql, conn2)
        reader = cmd.ExecuteReader()
        While reader.Read
            result = reader.GetString("kuitansi") & "|" & reader.GetString("invoice")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        couter_inv_kui = result
    End Function

    ''' <summary>
    ''' Reads the four counters of one branch from master_cabang as
    ''' "kuitansi|invoice|lhi|deposit_bank", with no flag element. An unknown kode gives "0|0|0|0",
    ''' which cannot be told apart from a branch whose counters are all zero.
    ''' </summary>
    Function couter_inv_kui2(ByVal kode As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0|0|0"

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from master_cabang where kode_cabang = @kode limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@kode", kode)
        reader = cmd.ExecuteReader()
        While reader.Read
            result = reader.GetString("kuitansi") & "|" & reader.GetString("invoice") & "|" & reader.GetString("lhi") & "|" & reader.GetString("deposit_bank")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        couter_inv_kui2 = result
    End Function

    ''' <summary>
    ''' Returns an invoice number for a branch. If no billing_pra invoice of that branch ends with
    ''' the candidate format_nomor_inv, the candidate comes back unchanged. Otherwise it returns one
    ''' more than the highest numeric suffix already used by that branch, zero-padded by
    ''' format_nomor_urut2.
    ''' </summary>
    Function cek_invoice(ByVal format_nomor_inv As String, ByVal kode_bran As String) As String
        Dim gaada As Boolean = False
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        ' Setting the return value up front means that the function, if nothing changes
        ' format_nomor_inv, returns the caller's candidate.
        cek_invoice = format_nomor_inv

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        ' "%" before the candidate makes this a suffix match on invoice_number. The branch is
        ' pinned by requiring nomor_sales_order to start with kode_bran followed by a hyphen.
        sql = "select *from billing_pra where invoice_number like concat('%', @format_nomor_inv) and nomor_sales_order like concat(@kode_bran, '-%') limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@format_nomor_inv", format_nomor_inv)
        cmd.Parameters.AddWithValue("@kode_bran", kode_bran)
        reader = cmd.ExecuteReader()
        ' The loop only records that a row exists. With limit 1, at most one iteration runs.
        While reader.Read
            gaada = True
        End While
        reader.Close()
        cmd.Dispose()

        If gaada = True Then
            ' Takes the rightmost LENGTH(candidate) characters of every invoice of the branch,
            ' casts them to UNSIGNED, and keeps the largest. The suffix width therefore comes from
            ' the candidate's length. The numeric sort is what makes "000100" rank above "000099".
            sql = "select *from (select cast(right(invoice_number,LENGTH(@format_nomor_inv)) as UNSIGNED) as nomor  from billing_pra where nomor_sales_order like concat(@kode_bran, '-%') ) as temp order by nomor desc limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@format_nomor_inv", format_nomor_inv)
            cmd.Parameters.AddWithValue("@kode_bran", kode_bran)
            reader = cmd.ExecuteReader()
            Do While reader.Read
                ' GetString returns text, and adding 1 to it converts it to a number first.
                ' Example: a largest suffix of 57 becomes 58 and is formatted as "000058".
                format_nomor_inv = format_nomor_urut2(reader.GetString("nomor") + 1)
            Loop
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        cek_invoice = format_nomor_inv
    End Function

    ''' <summary>
    ''' Works like cek_invoice for receipt numbers, searching billing_detail.kuitansi_number of the
    ''' branch. It returns the candidate unchanged when no receipt ends with it. Otherwise it
    ''' returns the highest numeric suffix plus one, padded to at least six digits.
    ''' </summary>
    Function cek_kwitansi(ByVal format_nomor_kwit As String, ByVal kode_bran As String) As String
        Dim gaada As Boolean = False
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        cek_kwitansi = format_nomor_kwit

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from billing_detail where kuitansi_number like concat('%', @format_nomor_kwit) and nomor_sales_order like concat(@kode_bran, '-%') limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@format_nomor_kwit", format_nomor_kwit)
        cmd.Parameters.AddWithValue("@kode_bran", kode_bran)
        reader = cmd.ExecuteReader()
        While reader.Read
            gaada = True
        End While
        reader.Close()
        cmd.Dispose()

        If gaada = True Then
            ' The suffix width again comes from the candidate's length. Example: a six-character
            ' candidate and stored receipts ending in "000120" and "000007" yield 120 + 1,
            ' returned as "000121".
            sql = "select *from (select cast(right(kuitansi_number,LENGTH(@format_nomor_kwit)) as UNSIGNED) as nomor  from billing_detail where nomor_sales_order like concat(@kode_bran, '-%') ) as temp order by nomor desc limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@format_nomor_kwit", format_nomor_kwit)
            cmd.Parameters.AddWithValue("@kode_bran", kode_bran)
            reader = cmd.ExecuteReader()
            Do While reader.Read
                format_nomor_kwit = format_nomor_urut2(reader.GetString("nomor") + 1)
            Loop
        End If
        conn2.Close()
        cek_kwitansi = format_nomor_kwit
    End Function

    ''' <summary>
    ''' Left-pads a non-negative number with zeros to at least six digits. Examples: 58 becomes
    ''' "000058", 123456 stays "123456", and 1234567 stays "1234567" without being cut.
    ''' </summary>
    Public Function format_nomor_urut2(ByVal nomor_urt As Integer)
        Dim s As String = ""
        ' The loop runs from the digit count up to 5, adding one zero each pass, so it adds 6 −
        ' length zeros. For 58 it runs from 2 to 5, adds four zeros and gives six characters. For
        ' six or more digits it does not run at all.
        For x As Integer = Len(Convert.ToString(nomor_urt)) To 5
            s = s & "0"
        Next
        Return (s & Convert.ToString(nomor_urt))
    End Function

    ''' <summary>
    ''' Reads one setoran_bank_checking row by nomor_urut_setoran as six fields: tanggal_bank,
    ''' jumlah_setoran_bank, kode_bank, nomor_rekening, jumlah_pelunasan, margin. There is no flag
    ''' element. A miss returns "|0|||0|0", so an empty element 0 is how a caller can recognise it.
    ''' </summary>
    Function setoran_bank_detail(ByVal kode As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim result As String = "|0|||0|0"

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from setoran_bank_checking where nomor_urut_setoran = @kode limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@kode", kode)
        reader = cmd.ExecuteReader()
        While reader.Read
            result = reader.GetString("tanggal_bank") & "|" & reader.GetString("jumlah_setoran_bank") & "|" & reader.GetString("kode_bank") & "|" & reader.GetString("nomor_rekening") & "|" & reader.GetString("jumlah_pelunasan") & "|" & reader.GetString("margin")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        setoran_bank_detail = result
    End Function

    ''' <summary>
    ''' Warehouse counterpart of couter_inv_kui. It reads kuitansi, invoice and lhi from the first
    ''' row of warehouse_master_inv_kwi as three fields, or "0|0|0" when the table is empty.
    ''' </summary>
    Function warehouse_couter_inv_kui() As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0|0"

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from warehouse_master_inv_kwi limit 1"
        cmd = New MySqlCommand(sql, conn2)
        reader = cmd.ExecuteReader()
        While reader.Read
            result = reader.GetString("kuitansi") & "|" & reader.GetString("invoice") & "|" & reader.GetString("lhi")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        warehouse_couter_inv_kui = result
    End Function

    ''' <summary>
    ''' Returns the bare company_name for a warehouse_company code, with no flag and no pipes. An
    ''' unknown code returns an empty string.
    ''' </summary>
    Function company_detail(ByVal kode As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim nama As String = ""

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from warehouse_company where company_code = @kode limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@kode", kode)
        reader = cmd.ExecuteReader()
        While reader.Read
            nama = reader.GetString("company_name")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        company_detail = nama
    End Function

    ''' <summary>
    ''' Resolves a branch name by checking master_cabang first and then warehouse_master_cabang. It
    ''' returns the first non-empty nama_cabang found, or an empty string if neither table has one.
    ''' </summary>
    Function branc(ByVal kode As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim nama As String = ""

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from master_cabang where kode_cabang = @kode limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@kode", kode)
        reader = cmd.ExecuteReader()
        While reader.Read
            nama = reader.GetString("nama_cabang")
        End While
        reader.Close()
        cmd.Dispose()
        ' The fallback depends on the name being empty, not on the row being missing. A
        ' master_cabang row whose nama_cabang is an empty string also sends the lookup to the
        ' warehouse table.
        If nama = "" Then
            sql = "select *from warehouse_master_cabang where kode_cabang = @kode limit 1"
            cmd = New MySqlCommand(sql, conn2)
            cmd.Parameters.AddWithValue("@kode", kode)
            reader = cmd.ExecuteReader()
            While reader.Read
                nama = reader.GetString("nama_cabang")
            End While
            reader.Close()
            cmd.Dispose()
        End If
        conn2.Close()
        branc = nama
    End Function


    ''' <summary>
    ''' Returns the supplier_name for a warehouse_supplier code, or an empty string when the code is
    ''' unknown.
    ''' </summary>
    Function supplier(ByVal kode As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim nama As String = ""

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from warehouse_supplier where supplier_code = @kode limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@kode", kode)
        reader = cmd.ExecuteReader()
        While reader.Read
            nama = reader.GetString("supplier_name")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        supplier = nama
    End Function

    ''' <summary>
    ''' Returns the alamat of a delivery area. A match needs both the branch code and
    ''' area_pengiriman on the same warehouse_master_area_pengiriman row, because the same area code
    ''' may repeat across branches. A miss returns an empty string.
    ''' </summary>
    Function area_pengiriman(ByVal branc_code As String, ByVal area_pengiriman_code As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim nama As String = ""

        If Not conn2.State = ConnectionState.Open Then conn2.Open()
        sql = "select *from warehouse_master_area_pengiriman where kode_cabang = @branc_code and area_pengiriman = @area_pengiriman_code limit 1"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@branc_code", branc_code)
        cmd.Parameters.AddWithValue("@area_pengiriman_code", area_pengiriman_code)
        reader = cmd.ExecuteReader()
        While reader.Read
            nama = reader.GetString("alamat")
        End While
        reader.Close()
        cmd.Dispose()
        conn2.Close()
        area_pengiriman = nama
    End Function

    ''' <summary>
    ''' Writes one row to log_admin for an action. The row holds the local time, the admin id, the
    ''' action text, the host name and the host's addresses. Whatever happens in the insert, the
    ''' return value is always "0|0".
    ''' </summary>
    Function logging(ByVal action1 As String) As String
        Dim cmd As MySqlCommand
        Dim sql As String
        Dim reader As MySqlDataReader
        Dim result As String = "0|0"

        If Not conn2.State = ConnectionState.Open Then conn2.Open()

        ' Every value is passed as a parameter, so quotes inside the action text are stored as
        ' written. The time is this machine's local clock, formatted by toSQLDate. The IP
        ' field may hold several addresses, because GetIPv4Address joins all of them.
        sql = "insert into log_admin (tanggal,admin_id,action,note,IP_mac) values (@tanggal,@admin_id,@action,@note,@ip)"
        cmd = New MySqlCommand(sql, conn2)
        cmd.Parameters.AddWithValue("@tanggal", toSQLDate(Now))
        ' The admin id is the part of Menu_Utama.Tag before its first "|". The Tag must already
        ' hold a string by the time any action is logged.
        cmd.Parameters.AddWithValue("@admin_id", Split(Menu_Utama.Tag, "|")(0))
        cmd.Parameters.AddWithValue("@action", action1)
        cmd.Parameters.AddWithValue("@note", "Remote from : " & Net.Dns.GetHostName())
        cmd.Parameters.AddWithValue("@ip", GetIPv4Address())
        ' ExecuteReader runs the insert. No rows come back, and the reader is closed at once only
        ' so that conn2 is free for the next command.
        reader = cmd.ExecuteReader()
        reader.Close()
        cmd.Dispose()
        conn2.Close()

        logging = result
    End Function


    ''' <summary>
    ''' Converts between English month names and month numbers, in the direction given by tipe:
    ''' "huruf" turns a name into a number, "angka" turns a number into a name. An unknown tipe or
    ''' value gives an empty string. Example: "March" with "huruf" gives "3".
    ''' </summary>
    Function bulan(ByVal nilai As String, ByVal tipe As String) As String
        bulan = ""
        Select Case tipe
            Case "huruf"
                Select Case nilai
                    ' Numbers come back without a leading zero. A round trip such as "03" to
                    ' "March" and back gives "3", not "03".
                    Case "January"
                        bulan = "1"
                    Case "February"
                        bulan = "2"
                    Case "March"
                        bulan = "3"
                    Case "April"
                        bulan = "4"
                    Case "May"
                        bulan = "5"
                    Case "June"
                        bulan = "6"
                    Case "July"
                        bulan = "7"
                    Case "August"
                        bulan = "8"
                    Case "September"
                        bulan = "9"
                    Case "October"
                        bulan = "10"
                    Case "November"
                        bulan = "11"
                    Case "December"
                        bulan = "12"
                End Select
            ' Accepts both one-digit and zero-padded forms for January to September. Example: "7"
            ' and "07" both give "July". Only "10", "11" and "12" are accepted for the last three
            ' months.
            Case "angka"
                Select Case nilai
                    Case "1", "01"
                        bulan = "January"
                    Case "2", "02"
                        bulan = "February"
                    Case "3", "03"
                        bulan = "March"
                    Case "4", "04"
                        bulan = "April"
                    Case "5", "05"
                        bulan = "May"
                    Case "6", "06"
                        bulan = "June"
                    Case "7", "07"
                        bulan = "July"
                    Case "8", "08"
                        bulan = "August"
                    Case "9", "09"
                        bulan = "September"
                    Case "10"
                        bulan = "October"
                    Case "11"
                        bulan = "November"
                    Case "12"
                        bulan = "December"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Formats a date-time as "yyyy-MM-dd HH:mm:ss" text, the form logging stores in log_admin.
    ''' Example: hour 9, minute 5 and second 0 become "09:05:00". Month 3 and day 7 become "03" and
    ''' "07". The year is not padded.
    ''' </summary>
    Function toSQLDate(ByVal dateInput)
        Dim year, month, date1, hour, minute, second As String
        ' Each part is a number stored into a String variable, so it becomes its plain decimal
        ' text. This is what lets Len count its digits below.
        year = Microsoft.VisualBasic.DateAndTime.Year(dateInput)
        month = Microsoft.VisualBasic.DateAndTime.Month(dateInput)
        date1 = Microsoft.VisualBasic.DateAndTime.Day(dateInput)
        hour = Microsoft.VisualBasic.DateAndTime.Hour(dateInput)
        minute = Microsoft.VisualBasic.DateAndTime.Minute(dateInput)
        second = Microsoft.VisualBasic.DateAndTime.Second(dateInput)

        ' Parts below 10 have one digit and get a leading zero, so each part keeps a fixed
        ' two-character width. Example: hour "9" becomes "09", while "14" is left as is.
        If Len(hour) = 1 Then
            hour = "0" & hour
        ElseIf Len(hour) = 0 Then
            hour = "00"
        End If

        If Len(minute) = 1 Then
            minute = "0" & minute
        ElseIf Len(minute) = 0 Then
            minute = "00"
        End If

        If Len(second) = 1 Then
            second = "0" & second
        ElseIf Len(second) = 0 Then
            second = "00"
        End If

        If Len(date1) = 1 Then
            date1 = "0" & date1
        ElseIf Len(date1) = 0 Then
            date1 = "00"
        End If

        If Len(month) = 1 Then
            month = "0" & month
        ElseIf Len(month) = 0 Then
            month = "00"
        End If

        ' The 24-hour clock comes from DateAndTime.Hour, which returns 0 to 23, so afternoon times
        ' need no AM or PM marker.
        toSQLDate = year & "-" & month & "-" & date1 & " " & hour & ":" & minute & ":" & second
    End Function

    ''' <summary>
    ''' Returns every address that DNS gives for this machine's own host name, joined by " | ".
    ''' Addresses of any family in the list are included, not only IPv4. Example: two addresses A
    ''' and B give "A | B", and a single address is returned alone.
    ''' </summary>
    Public Function GetIPv4Address() As String

        GetIPv4Address = ""
        Dim strHostName As String
        Dim strIPAddress As String = String.Empty
        Dim iphe As System.Net.IPHostEntry
        strHostName = System.Net.Dns.GetHostName()
        ' GetHostEntry on the local host name asks the resolver, so the result depends on the
        ' machine's network setup.
        iphe = System.Net.Dns.GetHostEntry(strHostName)

        ' The first address is taken bare and each later one is added after " | ". This is how a
        ' separator never appears at either end of the result.
        For Each ipheal As System.Net.IPAddress In iphe.AddressList
            If GetIPv4Address = "" Then
                GetIPv4Address = ipheal.ToString()
            Else
                GetIPv4Address = GetIPv4Address & " | " & ipheal.ToString()
            End If
        Next

        strIPAddress = GetIPv4Address
    End Function

    ''' <summary>
    ''' Normalises typed amount text into a whole number with group separators. An empty string
    ''' comes back unchanged, and any text that is not numeric becomes "0". Example: "1234567"
    ''' becomes "1,234,567" under a culture whose group separator is a comma.
    ''' </summary>
    Function format_currency(ByVal nilaitxt As String) As String
        If Len(nilaitxt) > 0 Then
            ' Text that starts with "." has every dot removed, not just the first. Example:
            ' ".1.234" becomes "1234" before the numeric check.
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"
            ElseIf nilaitxt <> "0" Then
                ' Commas are removed before conversion, so earlier formatted text such as "1,234"
                ' goes back to 1234. Int then drops any fraction toward negative infinity, so
                ' "12.7" becomes 12.
                Dim value As Double = Int(Replace(nilaitxt, ",", ""))
                ' "##,#" groups digits using the current culture's separator and shows no decimal
                ' places. The result is assigned back only when it differs from the input, which
                ' gives the same final value as assigning it every time.
                Dim strFormat As String = value.ToString("##,#")
                If nilaitxt <> strFormat Then
                    nilaitxt = strFormat
                End If
            Else
                nilaitxt = "0"
            End If
        End If
        format_currency = nilaitxt
    End Function


End Module
