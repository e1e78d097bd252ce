' Incentive and bonus: the scheme screens (Master Scheme) and the calculations (Incentive dan Bonus),
' run from the admin's menu on rows made here (codes and numbers start with T16-).
Public Class IncentiveTests

    ' Fills the named controls ("TextBox7=T16-A"; a CheckBox takes 1 or 0), as a user types them.
    Private Shared Sub Isi(f As Form, ParamArray isian() As String)
        For Each s In isian
            Dim p = s.Split("="c)
            Dim c = f.Controls.Find(p(0), True)(0)
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = (p(1) = "1") Else c.Text = p(1)
        Next
    End Sub

    Private Shared Sub Klik(f As Form, nama As String)
        CType(f.Controls.Find(nama, True)(0), Button).PerformClick()
    End Sub

    ' Opens a scheme screen from the menu, Add, fills the panel, Save; returns the screen.
    Private Shared Function SimpanSkema(Of T As Form)(item As Object, tabel As String, ParamArray isian() As String) As T
        Exec("delete from " & tabel & " where bonus_number like 'T16-%'")
        Dim f = OpenFromMenu(Of T)(item)
        Using mb As New MsgBoxCatcher()
            Klik(f, "tambah")
            Isi(f, isian)
            Klik(f, "simpan")
            Assert.Empty(mb.Seen)
        End Using
        Return f
    End Function

    Private Shared ReadOnly Triwulan As String() = {"TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=March",
        "TextBox5=2025", "ComboBox3=April", "TextBox6=2025", "ComboBox4=June", "TextBox8=2025", "ComboBox5=July",
        "TextBox9=2025", "ComboBox6=September", "TextBox10=2025", "ComboBox7=October", "TextBox11=2025", "ComboBox8=December",
        "TextBox2=1.000.000", "CheckBox1=1", "TextBox3=250.000"}

    <Fact> Public Sub SchemeBonusTriwulanDemo_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_triwulan_demo)(AdminMenu().ButtonItem122, "scheme_bonus_triwulan_demo", Triwulan.Concat({"TextBox7=T16-TWD"}).ToArray())
        Assert.Equal(250000.0, Scalar("select bonus from scheme_bonus_triwulan_demo where bonus_number = 'T16-TWD' and target_per_bulan = 1000000 and value_cummulative = '1' and bulan_akhir_triwulan3 = 'September'"))
        Dim row = f.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "T16-TWD")
        Assert.Equal("July", row.SubItems(10).Text)
        Assert.False(f.Panel1.Visible)
    End Sub

    <Fact> Public Sub SchemeBonusTriwulanDemoBooker_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_triwulan_demo_booker)(AdminMenu().ButtonItem123, "scheme_bonus_triwulan_demo_booker", Triwulan.Concat({"TextBox7=T16-TWB"}).ToArray())
        Assert.Equal(250000.0, Scalar("select bonus from scheme_bonus_triwulan_demo_booker where bonus_number = 'T16-TWB' and target_per_bulan = 1000000 and year_awal_triwulan4 = '2025'"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-TWB" AndAlso i.SubItems(19).Text = "250.000")
    End Sub

    <Fact> Public Sub SchemeBonusYear2in1_SaveListsTheScheme()
        Dim f = SimpanSkema(Of ZalneLia.scheme_bonus_year_2in1)(AdminMenu().ButtonItem104, "scheme_bonus_year_2in1",
            "TextBox19=T16-Y2", "TextBox1=2025", "ComboBox1=January", "TextBox4=2025", "ComboBox2=June", "TextBox2=1.000.000",
            "TextBox5=2025", "ComboBox3=July", "TextBox6=2025", "ComboBox4=December", "TextBox7=2.000.000",
            "TextBox3=100.000", "TextBox8=150.000", "TextBox9=200.000", "TextBox13=300.000", "TextBox15=450.000", "TextBox17=600.000")
        Assert.Equal(2000000.0, Scalar("select target_per_bulan_interval2 from scheme_bonus_year_2in1 where bonus_number = 'T16-Y2' and masa_12bulan_200_bonus = 600000"))
        Assert.Contains(f.ListView1.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "T16-Y2")
    End Sub
End Class
