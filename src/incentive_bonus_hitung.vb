''' <summary>
''' The incentive and bonus calculation of the promoter screens:
''' incentive_bonus_demo, _demo_back (Promotor Demo: sales_pd, pd_code, scheme_*_demo),
''' incentive_bonus_demo_booker, _demo_booker_backup (Demo Booker: sales_db, db_code,
''' scheme_*_demo_booker), and the "Process by Period" of incentive_bonus_2in1 (sales_twoinone,
''' twoinone_code, scheme_*_2in1). It follows the rules of the incentive_bonus_2in1 and
''' incentive_bonus_tm calculations: achievement is posted sales minus posted credit notes; a
''' month reaches its target when its achievement is above it.
''' ListView1 gets the sections ticked in CheckBox1-6, eleven cells a row, as the print reads
''' them; ListView2 one row per promoter: code, name, incentive, other incentive, bonus, bonus
''' prestasi, [bonus triwulan I-IV,] bonus semester I and II, bonus of year, total.
''' </summary>
Module incentive_bonus_hitung
    Dim f As Form
    Dim kol, skema, label As String
    Dim lebar2 As Integer

    ''' <summary>
    ''' peran is pd, db or twoinone. per_periode (Button3) takes the incentive, other incentive and
    ''' bonus of month over DateTimePicker1 - DateTimePicker2 instead of their month and year.
    ''' </summary>
    Sub hitung_incentive_bonus(ByVal form As Form, ByVal peran As String, ByVal per_periode As Boolean)
        f = form
        kol = peran & "_code"
        skema = If(peran = "pd", "demo", If(peran = "db", "demo_booker", "2in1"))
        label = If(peran = "twoinone", "2 In 1", UCase(peran))
        lebar2 = If(peran = "twoinone", 10, 14)
        kontrol("ListView1").Items.Clear()
        kontrol("ListView2").Items.Clear()
        If kontrol("ComboBox1").Text = "" Then Exit Sub
        If per_periode AndAlso kontrol("DateTimePicker1").Value.Date > kontrol("DateTimePicker2").Value.Date Then
            MsgBox("Please Check Period (The first date is greater than the second date)", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim sql As String = "select kode_" & peran & " as kode, nama_" & peran & " as nama from sales_" & peran
        If kontrol("ComboBox1").Text <> "all" Then sql = sql & " where kode_" & peran & " = @k0"
        Dim promotor As DataTable = tabel(sql & " order by kode_" & peran, kontrol("ComboBox1").Text)
        Dim dari, sampai As Date
        Dim skema_rows As DataTable

        If kontrol("CheckBox1").Checked Then
            periode(per_periode, "ComboBox11", "TextBox2", dari, sampai)
            skema_rows = tabel("select * from scheme_incentive_" & skema & " where incentive_number = @k0", kontrol("ComboBox5").Text)
            judul("Incentive [ " & judul_periode(per_periode, dari, sampai) & " ] :", label & " Code", label & " Name", "Product Code ", "Product Name", "Count Of Item", "Total Of Sales", "Count Of CN Item", "Total Of CN", "Total Of Achievement", "Incentive @ Product", "Total Incentive")
            For Each p As DataRow In promotor.Rows
                Dim produk As DataTable = daftar_produk(p("kode"), dari, sampai)
                If produk.Rows.Count = 0 Then Continue For
                Dim jual As Double = total(p("kode"), dari, sampai, False)
                Dim nota As Double = total(p("kode"), dari, sampai, True)
                Dim jumlah As Double = 0
                For Each r As DataRow In produk.Rows
                    ' the first tier of the product whose range holds the promoter's achievement
                    Dim per_item As Double = 0
                    For Each s As DataRow In skema_rows.Rows
                        If s("product") = r("product_code") AndAlso cocok(s, jual - nota) Then
                            per_item = s("incentive")
                            Exit For
                        End If
                    Next
                    jumlah += per_item * (r("jumlah") - r("jumlah_cn"))
                    baris(p("kode"), p("nama"), r("product_code"), r("product_name"), r("jumlah"), uang(r("nilai")), r("jumlah_cn"), uang(r("nilai_cn")), "", uang(per_item), uang(per_item * (r("jumlah") - r("jumlah_cn"))))
                Next
                tebal(baris(p("kode"), p("nama"), "", "Total All", "", uang(jual), "", uang(nota), uang(jual - nota), "", uang(jumlah)))
                ringkas(p).SubItems(2).Text = uang(jumlah)
            Next
            baris("")
        End If

        If kontrol("CheckBox2").Checked Then
            periode(per_periode, "ComboBox12", "TextBox3", dari, sampai)
            skema_rows = tabel("select * from scheme_incentive_lain_" & skema & " where incentive_number = @k0", kontrol("ComboBox6").Text)
            judul("Other Incentive [ " & judul_periode(per_periode, dari, sampai) & " ] :", label & " Code", label & " Name", "Product Code ", "Product Name", "Count Of Item", "Count Of CN Item", "Name Of Incentive", "Incentive @ Product", "Total Incentive")
            For Each p As DataRow In promotor.Rows
                Dim jumlah As Double = 0
                For Each r As DataRow In daftar_produk(p("kode"), dari, sampai).Rows
                    ' every other-incentive row of the product pays, per item sold less credited
                    Dim ada As Boolean = False
                    For Each s As DataRow In skema_rows.Select("product = '" & Replace(r("product_code"), "'", "''") & "'")
                        jumlah += s("incentive") * (r("jumlah") - r("jumlah_cn"))
                        baris(p("kode"), p("nama"), r("product_code"), r("product_name"), r("jumlah"), r("jumlah_cn"), s("title_incentive"), uang(s("incentive")), uang(s("incentive") * (r("jumlah") - r("jumlah_cn"))))
                        ada = True
                    Next
                    If Not ada Then baris(p("kode"), p("nama"), r("product_code"), r("product_name"), r("jumlah"), r("jumlah_cn"))
                Next
                tebal(baris(p("kode"), p("nama"), "", "Total Other Incentive", "", "", "", "", uang(jumlah)))
                ringkas(p).SubItems(3).Text = uang(jumlah)
            Next
            baris("")
        End If

        If kontrol("CheckBox3").Checked Then
            periode(per_periode, "ComboBox13", "TextBox4", dari, sampai)
            skema_rows = tabel("select * from scheme_bonus_" & skema & " where bonus_number = @k0", kontrol("ComboBox7").Text)
            judul("Bonus Of Month [ " & judul_periode(per_periode, dari, sampai) & " ] :", label & " Code", label & " Name", "Total Of Achievement", "Bonus", "Bonus Prestasi")
            For Each p As DataRow In promotor.Rows
                Dim capai As Double = total(p("kode"), dari, sampai, False) - total(p("kode"), dari, sampai, True)
                Dim bonus As Double = 0, prestasi As Double = 0
                Dim s As DataRow = Nothing
                ' the highest-value row once the achievement passes its top, else the first tier
                ' whose range holds the achievement
                For Each r As DataRow In skema_rows.Rows
                    If CStr(r("acuan_nilai_tertinggi")) = "1" AndAlso r("sampai_achievement") <= capai Then s = r : Exit For
                Next
                If s Is Nothing Then
                    For Each r As DataRow In skema_rows.Rows
                        If CStr(r("acuan_nilai_tertinggi")) <> "1" AndAlso cocok(r, capai) Then s = r : Exit For
                    Next
                End If
                If s Is Nothing Then
                ElseIf CStr(s("nilai_persen")) = "1" Then
                    bonus = s("bonus_persen") / 100 * capai
                Else
                    bonus = s("bonus")
                    prestasi = s("bonus_prestasi")
                End If
                baris(p("kode"), p("nama"), uang(capai), uang(bonus), uang(prestasi))
                ringkas(p).SubItems(4).Text = uang(bonus)
                ringkas(p).SubItems(5).Text = uang(prestasi)
            Next
            baris("")
        End If

        If lebar2 = 14 AndAlso kontrol("CheckBox4").Checked Then
            bonus_periode(promotor, "Triwulan", 4, 6, "ComboBox8")
        End If
        If kontrol("CheckBox5").Checked Then
            bonus_periode(promotor, "Semester", 2, lebar2 - 4, "ComboBox9")
        End If

        If kontrol("CheckBox6").Checked Then
            skema_rows = tabel("select * from scheme_bonus_year_" & skema & " where bonus_number = @k0", kontrol("ComboBox10").Text)
            judul("Bonus Of Year :", label & " Code", label & " Name", "", "Interval", "Month", "Year", "Achievement", "Target", "Status")
            For Each p As DataRow In promotor.Rows
                For Each r As DataRow In skema_rows.Rows
                    Dim capai As New List(Of Double), target As New List(Of Double)
                    For n As Integer = 1 To 2
                        bulanan(p, "Interval " & StrDup(n, "I"), r("year_awal_interval" & n), r("bulan_awal_interval" & n), r("year_akhir_interval" & n), r("bulan_akhir_interval" & n), r("target_per_bulan_interval" & n), capai, target)
                    Next
                    ' 6 months: the run of half the months with the best achievement against target
                    ' (only runs where every month reached it, unless the scheme is cumulative)
                    Dim lebar As Integer = (capai.Count - 1) \ 2 + 1
                    Dim a6 As Double = 0, t6 As Double = 0, ada As Boolean = False
                    For awal As Integer = 0 To capai.Count - lebar
                        Dim a As Double = capai.Skip(awal).Take(lebar).Sum, t As Double = target.Skip(awal).Take(lebar).Sum
                        If (CStr(r("masa_6bulan_value_cummulative")) <> "0" OrElse tercapai(capai.Skip(awal).Take(lebar), target.Skip(awal).Take(lebar))) AndAlso (Not ada OrElse a / t > a6 / t6) Then
                            a6 = a : t6 = t : ada = True
                        End If
                    Next
                    Dim bonus6 As Double = If(ada, tingkat(r, "6", a6, t6), 0)
                    Dim bonus12 As Double = 0
                    If CStr(r("masa_12bulan_value_cummulative")) <> "0" OrElse tercapai(capai, target) Then bonus12 = tingkat(r, "12", capai.Sum, target.Sum)
                    tebal(baris(p("kode"), p("nama"), "", "Total Bonus Of Year [6 Month]", "", "", uang(a6), uang(t6), "Bonus : " & uang(bonus6)))
                    tebal(baris(p("kode"), p("nama"), "", "Total Bonus Of Year [12 Month]", "", "", uang(capai.Sum), uang(target.Sum), "Bonus : " & uang(bonus12)))
                    ringkas(p).SubItems(lebar2 - 2).Text = uang(Math.Max(bonus6, bonus12))
                Next
            Next
            baris("")
        End If
        conn.Close()

        For Each x As ListViewItem In kontrol("ListView2").Items
            Dim jumlah As Double = 0
            For i As Integer = 2 To lebar2 - 2
                jumlah += Val(Replace(x.SubItems(i).Text, ".", ""))
            Next
            x.SubItems(lebar2 - 1).Text = uang(jumlah)
        Next
    End Sub

    ''' <summary>
    ''' Bonus of Triwulan / Semester: every period of the scheme chosen in combo, month by month. Not
    ''' cumulative, the bonus needs every month of the period to reach the monthly target;
    ''' cumulative, the period's achievement above the period's target.
    ''' </summary>
    Private Sub bonus_periode(ByVal promotor As DataTable, ByVal nama As String, ByVal jumlah As Integer, ByVal kolom2 As Integer, ByVal combo As String)
        Dim skema_rows As DataTable = tabel("select * from scheme_bonus_" & LCase(nama) & "_" & skema & " where bonus_number = @k0", kontrol(combo).Text)
        judul("Bonus Of " & nama & " :", label & " Code", label & " Name", "", nama, "Month", "Year", "Achievement", "Target", "Status")
        For Each p As DataRow In promotor.Rows
            For Each r As DataRow In skema_rows.Rows
                For n As Integer = 1 To jumlah
                    Dim romawi As String = Split("I|II|III|IV", "|")(n - 1)
                    Dim x As String = "_" & LCase(nama) & n
                    Dim capai As New List(Of Double), target As New List(Of Double)
                    bulanan(p, nama & " " & romawi, r("year_awal" & x), r("bulan_awal" & x), r("year_akhir" & x), r("bulan_akhir" & x), r("target_per_bulan"), capai, target)
                    Dim bonus As Double = 0
                    If If(CStr(r("value_cummulative")) = "0", tercapai(capai, target), capai.Sum > target.Sum) Then bonus = r("bonus")
                    tebal(baris(p("kode"), p("nama"), "", "Total Bonus Of " & nama & " " & romawi, "", "", uang(capai.Sum), uang(target.Sum), "Bonus : " & uang(bonus)))
                    ringkas(p).SubItems(kolom2 + n - 1).Text = uang(bonus)
                Next
            Next
        Next
        baris("")
    End Sub

    ''' <summary>
    ''' One row per month from the starting to the ending year and month of a period, with the
    ''' achievement, the monthly target and "Target" / "No Target"; adds both to the lists.
    ''' </summary>
    Private Sub bulanan(ByVal p As DataRow, ByVal periode As String, ByVal tahun1 As Object, ByVal bulan1 As Object, ByVal tahun2 As Object, ByVal bulan2 As Object, ByVal target As Double, ByVal capai As List(Of Double), ByVal targets As List(Of Double))
        Dim d As Date = DateSerial(Val(tahun1), Val(bulan(bulan1, "huruf")), 1)
        While d <= DateSerial(Val(tahun2), Val(bulan(bulan2, "huruf")), 1)
            Dim a As Double = total(p("kode"), d, d.AddMonths(1).AddDays(-1), False) - total(p("kode"), d, d.AddMonths(1).AddDays(-1), True)
            baris(p("kode"), p("nama"), "", periode, bulan(d.Month, "angka"), d.Year, uang(a), uang(target), If(a > target, "Target", "No Target"))
            capai.Add(a)
            targets.Add(target)
            d = d.AddMonths(1)
        End While
    End Sub

    Private Function tercapai(ByVal capai As IEnumerable(Of Double), ByVal target As IEnumerable(Of Double)) As Boolean
        Return capai.Zip(target, Function(a, t) a > t).All(Function(b) b)
    End Function

    ''' <summary>
    ''' The year bonus of masa 6 or 12 months: nothing unless the achievement is above the target;
    ''' from 200% the 200 bonus, from 150% the 150 bonus, else the 100 bonus.
    ''' </summary>
    Private Function tingkat(ByVal r As DataRow, ByVal masa As String, ByVal a As Double, ByVal t As Double) As Double
        If a <= t Then Return 0
        For Each persen As Integer In New Integer() {200, 150}
            If a / t * 100 >= persen Then Return r("masa_" & masa & "bulan_" & persen & "_bonus")
        Next
        Return r("masa_" & masa & "bulan_100_bonus")
    End Function

    ''' <summary>
    ''' The tier operators of the scheme rows: "&lt;" strictly between mulai and sampai, "&lt;="
    ''' between both inclusive, "&gt;" above sampai, "&gt;=" from sampai, "=" equal to either.
    ''' </summary>
    Private Function cocok(ByVal s As DataRow, ByVal nilai As Double) As Boolean
        Select Case CStr(s("operator"))
            Case "<" : Return nilai > s("mulai_achievement") And nilai < s("sampai_achievement")
            Case "<=" : Return nilai >= s("mulai_achievement") And nilai <= s("sampai_achievement")
            Case ">" : Return nilai > s("sampai_achievement")
            Case ">=" : Return nilai >= s("sampai_achievement")
            Case "=" : Return nilai = s("mulai_achievement") Or nilai = s("sampai_achievement")
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The month and year of a section (its month combo and year box), or for Button3 the period.
    ''' </summary>
    Private Sub periode(ByVal per_periode As Boolean, ByVal combo As String, ByVal tahun As String, ByRef dari As Date, ByRef sampai As Date)
        If per_periode Then
            dari = kontrol("DateTimePicker1").Value.Date
            sampai = kontrol("DateTimePicker2").Value.Date
        Else
            dari = DateSerial(Val(kontrol(tahun).Text), Val(bulan(kontrol(combo).Text, "huruf")), 1)
            sampai = dari.AddMonths(1).AddDays(-1)
        End If
    End Sub

    Private Function judul_periode(ByVal per_periode As Boolean, ByVal dari As Date, ByVal sampai As Date) As String
        If per_periode Then Return Format(dari, "dd/MM/yyyy") & " - " & Format(sampai, "dd/MM/yyyy")
        Return bulan(dari.Month, "angka") & " " & dari.Year
    End Function

    ''' <summary>
    ''' Posted sales (nota False) or posted credit notes (True) of one promoter between two dates.
    ''' </summary>
    Private Function total(ByVal kode As String, ByVal dari As Date, ByVal sampai As Date, ByVal nota As Boolean) As Double
        Dim sql As String = "select sum(b.total) from entry_actual_of_sales a, entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and a.deli_date between @k1 and @k2"
        If nota Then sql = "select sum(b.total) from entry_credit_notes a, entry_credit_notes_item b where b.nomor = a.nomor and a.status = '1' and a.credit_note_date between @k1 and @k2"
        Dim hasil As Object = jalankan_sql(sql & " and a." & kol & " = @k0", kode, dari, sampai)
        If IsDBNull(hasil) Then Return 0
        Return hasil
    End Function

    ''' <summary>
    ''' The products one promoter sold or had credited between two dates: count and total of each.
    ''' </summary>
    Private Function daftar_produk(ByVal kode As String, ByVal dari As Date, ByVal sampai As Date) As DataTable
        Return tabel("select product_code, product_name, sum(jumlah) as jumlah, sum(nilai) as nilai, sum(jumlah_cn) as jumlah_cn, sum(nilai_cn) as nilai_cn from (" &
            "select b.product_code, b.product_name, b.quantity as jumlah, b.total as nilai, 0 as jumlah_cn, 0 as nilai_cn from entry_actual_of_sales a, entry_actual_of_sales_item b where b.nomor = a.nomor_sales_order and a.status_actual_of_sales = '1' and a." & kol & " = @k0 and a.deli_date between @k1 and @k2 union all " &
            "select b.product_code, b.product_name, 0, 0, b.quantity, b.total from entry_credit_notes a, entry_credit_notes_item b where b.nomor = a.nomor and a.status = '1' and a." & kol & " = @k0 and a.credit_note_date between @k1 and @k2" &
            ") x group by product_code order by product_code", kode, dari, sampai)
    End Function

    Private Function tabel(ByVal sql As String, ByVal ParamArray kunci() As Object) As DataTable
        Dim cmd As New MySqlCommand(sql, conn)
        For i As Integer = 0 To kunci.Length - 1
            cmd.Parameters.AddWithValue("@k" & i, kunci(i))
        Next
        tabel = New DataTable
        Dim da As New MySqlDataAdapter(cmd)
        da.Fill(tabel)
        da.Dispose()
        cmd.Dispose()
    End Function

    Private Function kontrol(ByVal nama As String) As Object
        Return f.Controls.Find(nama, True)(0)
    End Function

    Private Function uang(ByVal nilai As Object) As String
        Return format_currency(CStr(Int(CDbl(nilai))))
    End Function

    ''' <summary>
    ''' A ListView1 row of eleven cells, the ones not given left empty.
    ''' </summary>
    Private Function baris(ByVal ParamArray isi() As Object) As ListViewItem
        baris = kontrol("ListView1").Items.Add(CStr(isi(0)))
        For i As Integer = 1 To 10
            baris.SubItems.Add(If(i < isi.Length, CStr(isi(i)), ""))
        Next
    End Function

    Private Sub judul(ByVal teks As String, ByVal ParamArray kepala() As Object)
        Dim huruf As New Font(CType(kontrol("ListView1"), ListView).Font, FontStyle.Bold)
        baris(teks).Font = huruf
        With baris(kepala)
            .BackColor = Color.BlueViolet
            .ForeColor = Color.White
            .Font = huruf
        End With
    End Sub

    Private Sub tebal(ByVal item As ListViewItem)
        item.BackColor = Color.FromArgb(223, 237, 254)
        item.Font = New Font(item.ListView.Font, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' The promoter's ListView2 row, made with zeros the first time a section writes to it.
    ''' </summary>
    Private Function ringkas(ByVal p As DataRow) As ListViewItem
        For Each x As ListViewItem In kontrol("ListView2").Items
            If x.Text = p("kode") Then Return x
        Next
        ringkas = kontrol("ListView2").Items.Add(CStr(p("kode")))
        ringkas.SubItems.Add(CStr(p("nama")))
        For i As Integer = 2 To lebar2 - 1
            ringkas.SubItems.Add("0")
        Next
    End Function
End Module
