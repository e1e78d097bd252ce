' Backup and restore of the database, transfer of old data, export and import between branch and office.
' The MySQL tools come from .ci/mysql-tools.sh (copies in the test bin folder and on PATH).
Public Class BackupTests

    ' runs act on the first open form of type T once it shows (a modal dialog the code opens)
    Private Shared Function WhenShown(Of T As Form)(act As Action(Of T)) As Timer
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                If f IsNot Nothing AndAlso f.Visible Then tm.Stop() : act(f)
                            End Sub
        tm.Start()
        Return tm
    End Function

    Private Shared Function NewFolder() As String
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "zl-t17-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact> Public Sub Backup_RestoredGivesTheRowsBack()
        Exec("delete from master_cabang where kode_cabang = 'T17B'")
        Exec("insert into master_cabang (kode_cabang, nama_cabang) values ('T17B', 'T17 backup')")
        Dim dir = NewFolder()
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.backup_data)(AdminMenu().ButtonItem15)
            f.TextBox1.Text = dir                                      ' typed, not browsed
            f.Button3.PerformClick()
            Application.DoEvents()
            Assert.Contains("Backup Database Success", mb.Seen)
            ' "Backup and send to cloud" with a cloud (FTP) server that does not answer
            Dim ftp = Scalar("select ftp_address from master_login")
            Exec("update master_login set ftp_address = 'ftp://127.0.0.1:9/|zl|zl'")
            Try
                f = OpenFromMenu(Of ZalneLia.backup_data)(AdminMenu().ButtonItem15)
                f.TextBox1.Text = dir
                f.Button4.PerformClick()
            Finally
                Exec("update master_login set ftp_address = @p0", ftp)
            End Try
            Assert.Contains("Backup Database Success, but cannot send to cloud because server down !!!", mb.Seen)
        End Using
        Dim dump = IO.Path.Combine(dir, "BackUpDataBase.sql")
        Assert.Contains("'T17B','T17 backup'", IO.File.ReadAllText(dump))
        Exec("delete from master_cabang where kode_cabang = 'T17B'")

        Using mb As New MsgBoxCatcher()
            Dim menu = AdminMenu()
            Using WhenShown(Of ZalneLia.restore_data)(Sub(r)
                                                          r.TextBox1.Text = dump
                                                          r.Button3.PerformClick()
                                                          If r.Visible Then r.Close()
                                                      End Sub)
                ClickItem(menu.RestoreData)
            End Using
            Assert.Contains("Restore Database Success", mb.Seen)
        End Using
        Assert.Equal("T17 backup", Scalar("select nama_cabang from master_cabang where kode_cabang = 'T17B'"))
        Assert.True(ZalneLia.My.Forms.LoginForm.Visible)
    End Sub

    ' a branch's posted orders, billed and delivered: one 13 months old (moves), one of last month (stays)
    Private Shared Sub MakeBranchRows(kode As String)
        Exec("delete from master_cabang where kode_cabang = @p0", kode)
        Exec("insert into master_cabang (kode_cabang, nama_cabang, invoice) values (@p0, @p1, 7)", kode, "Cabang " & kode)
        Exec("delete from customer where cabang = @p0", kode)
        Exec("insert into customer (customer_code, customer_name_mr, cabang) values (@p0, 'Budi', @p1)", kode & "-C1", kode)
        For Each t In {"entry_sales_order", "entry_sales_order_item", "entry_actual_of_sales_item"}
            Exec("delete from " & t & " where nomor like @p0", kode & "-%")
            Exec("delete from " & t & "_backup where nomor like @p0", kode & "-%")
        Next
        For Each t In {"billing", "billing_detail", "entry_actual_of_sales"}
            Exec("delete from " & t & " where nomor_sales_order like @p0", kode & "-%")
            Exec("delete from " & t & "_backup where nomor_sales_order like @p0", kode & "-%")
        Next
        For Each r In {New With {.nomor = kode & "-0001", .umur = 13}, New With {.nomor = kode & "-0002", .umur = 1}}
            Exec("insert into entry_sales_order (nomor, status_sales_order, deli_date, customer_code, total) values (@p0, '1', now() - interval @p1 month, @p2, 1500000)", r.nomor, r.umur, kode & "-C1")
            Exec("insert into entry_sales_order_item (nomor, no_urut, product_code, quantity, total) values (@p0, 1, 'P1', 2, 1500000)", r.nomor)
            Exec("insert into entry_actual_of_sales (nomor_sales_order, status_actual_of_sales, deli_date, total) values (@p0, '1', now() - interval @p1 month, 1500000)", r.nomor, r.umur)
            Exec("insert into entry_actual_of_sales_item (nomor, no_urut, product_code, quantity, total) values (@p0, 1, 'P1', 2, 1500000)", r.nomor)
            Exec("insert into billing (nomor_sales_order, status_billing, deli_date, due_date, total, total_installment) values (@p0, '1', now() - interval @p1 month, now() - interval @p1 month, 1500000, 1)", r.nomor, r.umur)
            Exec("insert into billing_detail (nomor_sales_order, installment, debet, due_date) values (@p0, 1, 1500000, now() - interval @p1 month)", r.nomor, r.umur)
        Next
    End Sub

    ' where the order's rows are: "live" or "backup" for each of its six tables
    Private Shared Function Tempat(nomor As String) As String
        Dim hasil As New List(Of String)
        For Each t In {"entry_sales_order.nomor", "entry_sales_order_item.nomor", "entry_actual_of_sales.nomor_sales_order", "entry_actual_of_sales_item.nomor", "billing.nomor_sales_order", "billing_detail.nomor_sales_order"}
            Dim tabel = t.Split("."c)(0), kolom = t.Split("."c)(1)
            Dim live = CInt(Scalar("select count(*) from " & tabel & " where " & kolom & " = @p0", nomor))
            Dim backup = CInt(Scalar("select count(*) from " & tabel & "_backup where " & kolom & " = @p0", nomor))
            hasil.Add(If(live = 1 And backup = 0, "live", If(live = 0 And backup = 1, "backup", live & "/" & backup)))
        Next
        Return String.Join(",", hasil.Distinct())
    End Function

    <Fact> Public Sub Transfer_MovesTheOldPostedRowsOfTheBranchAndRestoreBringsThemBack()
        MakeBranchRows("T17T")
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.backup_transaction_data)(AdminMenu().ButtonItem249)
            f.ComboBox1.SelectedItem = "Cabang T17T"
            f.ComboBox2.SelectedItem = "12 Months Ago"
            f.Button3.PerformClick()
            Assert.Contains("Transfer Data Transaction Success", mb.Seen)
        End Using
        Assert.Equal("backup", Tempat("T17T-0001"))
        Assert.Equal("live", Tempat("T17T-0002"))

        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.restore_transaction_data)(AdminMenu().ButtonItem250)
            f.ComboBox1.SelectedItem = "Cabang T17T"
            f.ComboBox2.SelectedItem = "12 Months Ago"
            f.Button3.PerformClick()
            Assert.Contains("Transfer Data Transaction Success", mb.Seen)
        End Using
        Assert.Equal("live", Tempat("T17T-0001"))
        Assert.Equal("live", Tempat("T17T-0002"))
    End Sub

    ' the branch's rows as text, to compare before and after
    Private Shared Function IsiCabang(kode As String) As String
        Return CStr(Scalar("select concat_ws(';', " &
            "(select group_concat(concat_ws('|', nomor, status_sales_order, deli_date, customer_code, total) order by nomor) from entry_sales_order where nomor like @p0), " &
            "(select group_concat(concat_ws('|', nomor, product_code, quantity, total) order by nomor) from entry_sales_order_item where nomor like @p0), " &
            "(select group_concat(concat_ws('|', nomor_sales_order, due_date, total) order by nomor_sales_order) from billing where nomor_sales_order like @p0), " &
            "(select group_concat(concat_ws('|', nomor_sales_order, installment, debet) order by nomor_sales_order) from billing_detail where nomor_sales_order like @p0), " &
            "(select group_concat(concat_ws('|', customer_code, customer_name_mr) order by customer_code) from customer where cabang = @p1), " &
            "(select group_concat(concat_ws('|', kode_cabang, nama_cabang, invoice)) from master_cabang where kode_cabang = @p1))", kode & "-%", kode))
    End Function

    ' the branch picker an ADM user gets when the screen opens
    Private Shared Function PilihCabang(nama As String) As Timer
        Return WhenShown(Of ZalneLia.pilihan_cabang)(Sub(p)
                                                          p.ComboBox1.SelectedItem = nama
                                                          p.ok.PerformClick()
                                                      End Sub)
    End Function

    <Fact> Public Sub Export_ImportedIntoTheEmptiedBranchGivesTheSameRows()
        MakeBranchRows("T17E")
        MakeBranchRows("T17EX")
        Dim sebelum = IsiCabang("T17E"), lain = IsiCabang("T17EX")
        Dim dir = NewFolder()
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.export_data
            Using PilihCabang("Cabang T17E")
                f = OpenFromMenu(Of ZalneLia.export_data)(AdminMenu().ButtonItem190)
            End Using
            Assert.Equal("T17E", f.Label3.Text)
            f.FolderBrowserDialog1.SelectedPath = dir : f.TextBox1.Text = dir
            f.Button3.PerformClick()
            Assert.Contains("Export Database Success", mb.Seen)
        End Using
        Dim berkas = IO.Path.Combine(dir, "ExportDataBaseT17E.sql")
        Assert.Contains("'T17E-0001'", IO.File.ReadAllText(berkas))
        Assert.DoesNotContain("'T17EX-0001'", IO.File.ReadAllText(berkas))

        ' the office's database without the branch's rows
        For Each t In {"entry_sales_order", "entry_sales_order_item", "entry_actual_of_sales_item"}
            Exec("delete from " & t & " where nomor like 'T17E-%'")
        Next
        For Each t In {"billing", "billing_detail", "entry_actual_of_sales"}
            Exec("delete from " & t & " where nomor_sales_order like 'T17E-%'")
        Next
        Exec("delete from customer where cabang = 'T17E'")
        Exec("update master_cabang set nama_cabang = 'T17E lama', invoice = 0 where kode_cabang = 'T17E'")
        Assert.NotEqual(sebelum, IsiCabang("T17E"))

        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.import_data
            Using PilihCabang("T17E lama")
                f = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            f.OpenFileDialog1.FileName = berkas : f.TextBox1.Text = berkas
            f.Button3.PerformClick()
            Assert.Contains("Import Database Success", mb.Seen)
        End Using
        Assert.Equal(sebelum, IsiCabang("T17E"))
        Assert.Equal(lain, IsiCabang("T17EX"))
    End Sub

    <Fact> Public Sub Checks_NoFolderOrFileChosen_ABadFile_NoBranchChosen()
        Dim hilang = IO.Path.Combine(NewFolder(), "none")
        Using mb As New MsgBoxCatcher()
            Dim b = OpenFromMenu(Of ZalneLia.backup_data)(AdminMenu().ButtonItem15)
            b.Button3.PerformClick()                                   ' no folder chosen: nothing happens
            b.FolderBrowserDialog1.SelectedPath = hilang : b.TextBox1.Text = hilang
            b.Button3.PerformClick()
            Assert.Equal({"Please check the folder"}, mb.Seen)

            Dim rusak = IO.Path.Combine(NewFolder(), "rusak.sql")
            IO.File.WriteAllText(rusak, "bukan sql;")
            For Each berkas In {hilang & ".sql", rusak}
                Using WhenShown(Of ZalneLia.restore_data)(Sub(r)
                                                              r.TextBox1.Text = berkas
                                                              r.Button3.PerformClick()
                                                              r.Button2.PerformClick()
                                                          End Sub)
                    ClickItem(AdminMenu().RestoreData)
                End Using
            Next
            Assert.Equal({"Please check the folder", "Please check the file", "Restore Failed, Please check the file"}, mb.Seen)
            Assert.True(AdminMenu().Visible)

            Dim i As ZalneLia.import_data
            Using PilihCabang("Cabang Jakarta")
                i = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            i.TextBox1.Text = hilang & ".sql"
            i.Button3.PerformClick()
            Assert.Equal("Please check the file again", mb.Seen.Last())

            Using WhenShown(Of ZalneLia.pilihan_cabang)(Sub(p) p.Close())
                i = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            Assert.False(i.Button3.Enabled)
            Assert.Equal("", i.Label3.Text)
        End Using
    End Sub
    ' a dump that cannot write its file (a folder stands where the file goes) is a failed export
    Private Shared Function DumpTanpaTempat(nama As String) As String
        Dim dir = NewFolder()
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, nama))
        Return dir
    End Function

    <Fact> Public Sub ExportDeposit_AFailedDumpIsReportedAsFailed()
        MakeBranchRows("T17D")
        Dim dir = DumpTanpaTempat("ExportDataBaseDeposit_T17D.sql")
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.export_data_deposit
            Using PilihCabang("Cabang T17D")
                f = OpenFromMenu(Of ZalneLia.export_data_deposit)(AdminMenu().ButtonItem247)
            End Using
            f.FolderBrowserDialog1.SelectedPath = dir : f.TextBox1.Text = dir
            f.Button3.PerformClick()
            Assert.Equal({"Export Database Failed"}, mb.Seen)
        End Using
    End Sub

    <Fact> Public Sub ExportKwitansi_AFailedDumpArchivesAndDeletesNothing()
        MakeBranchRows("T17K")
        Dim dir = DumpTanpaTempat("ExportDataBasekwitansiT17K.sql")
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.export_data_kwitansi
            Using PilihCabang("Cabang T17K")
                f = OpenFromMenu(Of ZalneLia.export_data_kwitansi)(AdminMenu().ButtonItem198)
            End Using
            f.FolderBrowserDialog1.SelectedPath = dir : f.TextBox1.Text = dir
            f.Button3.PerformClick()
            Assert.Equal({"Export Database Failed"}, mb.Seen)
        End Using
        Assert.Equal("live", Tempat("T17K-0001"))
        Assert.Equal("live", Tempat("T17K-0002"))
    End Sub

    ' a sales order of the branch left in staging by an earlier import
    Private Shared Sub SisaTampung(kode As String, nomor As String)
        Exec("delete from entry_sales_order_tampung where nomor like @p0", kode & "-%")
        Exec("insert into entry_sales_order_tampung (nomor, status_sales_order, customer_code, total) values (@p0, '1', @p1, 9)", nomor, kode & "-C1")
    End Sub

    <Fact> Public Sub Import_ABadFileIsReportedAsFailedAndKeepsTheLiveRows()
        MakeBranchRows("T17I")
        SisaTampung("T17I", "T17I-0009")
        Dim sebelum = IsiCabang("T17I")
        Dim rusak = IO.Path.Combine(NewFolder(), "rusak.sql")
        IO.File.WriteAllText(rusak, "bukan sql;")
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.import_data
            Using PilihCabang("Cabang T17I")
                f = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            f.OpenFileDialog1.FileName = rusak : f.TextBox1.Text = rusak
            f.Button3.PerformClick()
            Assert.Equal({"import Failed, Please check the file again"}, mb.Seen)
        End Using
        Assert.Equal(sebelum, IsiCabang("T17I"))
        Exec("delete from entry_sales_order_tampung where nomor like 'T17I-%'")
    End Sub

    ' cancels the file dialog the code opens
    Private Shared Function BatalDialog() As Timer
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
                                If d IsNot Nothing Then tm.Stop() : d.Close()
                            End Sub
        tm.Start()
        Return tm
    End Function

    <Fact> Public Sub Import_AfterACancelledBrowseReadsTheFileInTheBox()
        MakeBranchRows("T17R")
        Dim berkas = IO.Path.Combine(NewFolder(), "T17R.sql")
        IO.File.WriteAllText(berkas, "delete from entry_sales_order_tampung where nomor like 'T17R-%';" & vbLf &
                                     "insert into entry_sales_order_tampung (nomor, status_sales_order, customer_code, total) values ('T17R-0005', '1', 'T17R-C1', 5);" & vbLf)
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.import_data
            Using PilihCabang("Cabang T17R")
                f = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            f.OpenFileDialog1.FileName = berkas : f.TextBox1.Text = berkas   ' chosen earlier
            Using BatalDialog()
                f.Button1.PerformClick()                                 ' browsed again and cancelled
            End Using
            Assert.Equal(berkas, f.TextBox1.Text)
            f.Button3.PerformClick()
            Assert.Contains("Import Database Success", mb.Seen)
        End Using
        Assert.Equal("T17R-0005", CStr(Scalar("select group_concat(nomor) from entry_sales_order where nomor like 'T17R-%'")))
        Exec("delete from entry_sales_order_tampung where nomor like 'T17R-%'")
    End Sub
    <Fact> Public Sub Import_ACustomerCodeAnotherBranchHasKeepsTheBranchsCustomers()
        MakeBranchRows("T17S")
        Exec("delete from customer where customer_code = 'T17S-C2'")
        Exec("insert into customer (customer_code, customer_name_mr, cabang) values ('T17S-C2', 'Ani', 'T17SX')")
        Dim sebelum = IsiCabang("T17S")
        Dim berkas = IO.Path.Combine(NewFolder(), "T17S.sql")
        IO.File.WriteAllText(berkas, "delete from customer_tampung;" & vbLf &
                                     "insert into customer_tampung (customer_code, customer_name_mr, cabang) values ('T17S-C1', 'Budi', 'T17S'), ('T17S-C2', 'Ani', 'T17S');" & vbLf)
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.import_data
            Using PilihCabang("Cabang T17S")
                f = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            f.OpenFileDialog1.FileName = berkas : f.TextBox1.Text = berkas
            Using WhenShown(Of ZalneLia.list_data)(Sub(l) l.Close())   ' the list of the shared codes
                f.Button3.PerformClick()
            End Using
            Assert.Equal({"Import can not be continued because there are the same customer code"}, mb.Seen)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(x) x.Controls.OfType(Of Label)().Any(Function(l) l.Text = "Please Wait "))
            Assert.Equal(sebelum, IsiCabang("T17S"))
            ' once the other branch's customer is gone, the branch's customers are replaced
            Exec("delete from customer where customer_code = 'T17S-C2'")
            f.Button3.PerformClick()
            Assert.Contains("Import Database Success", mb.Seen)
        End Using
        Assert.Equal("T17S-C1,T17S-C2", CStr(Scalar("select group_concat(customer_code order by customer_code) from customer where cabang = 'T17S'")))
    End Sub

    <Fact> Public Sub Import_AFileAnotherProgramHoldsOpenIsReportedAsFailed()
        MakeBranchRows("T17H")
        Dim sebelum = IsiCabang("T17H")
        Dim berkas = IO.Path.Combine(NewFolder(), "T17H.sql")
        IO.File.WriteAllText(berkas, "select 1;" & vbLf)
        Using mb As New MsgBoxCatcher()
            Dim f As ZalneLia.import_data
            Using PilihCabang("Cabang T17H")
                f = OpenFromMenu(Of ZalneLia.import_data)(AdminMenu().ButtonItem191)
            End Using
            f.OpenFileDialog1.FileName = berkas : f.TextBox1.Text = berkas
            Using IO.File.Open(berkas, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)   ' still being written by another program
                f.Button3.PerformClick()
            End Using
            Assert.Equal({"import Failed, Please check the file again"}, mb.Seen)
        End Using
        Assert.Equal(sebelum, IsiCabang("T17H"))
    End Sub

    <Fact> Public Sub ImportMaster_AFileAnotherProgramHoldsOpenIsReportedAsFailed()
        Dim berkas = IO.Path.Combine(NewFolder(), "T17M.sql")
        IO.File.WriteAllText(berkas, "select 1;" & vbLf)
        Using mb As New MsgBoxCatcher()
            Dim f = OpenFromMenu(Of ZalneLia.import_data_master)(AdminMenu().ButtonItem201)
            f.TextBox1.Text = berkas
            Using IO.File.Open(berkas, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                f.Button3.PerformClick()
            End Using
            Assert.Equal({"Import Database Master Failed"}, mb.Seen)
        End Using
    End Sub
End Class
