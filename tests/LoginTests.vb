' Sign-in through LoginForm and the permission pass of Menu_Utama (seeded users in db/seed.sql).
Public Class LoginTests
    <Fact> Public Sub SignIn_OpensMenuWithTheGroupsPermissions()
        Exec("update master_group set process_inventory_transaction = '0|0|0|0|0' where group_name = 'CABANG'")
        Using mb As New MsgBoxCatcher()
            SignIn("cabang", "cabang", mb)
            Exec("update master_group set process_inventory_transaction = '1|1|1|1|1' where group_name = 'CABANG'")
            Dim menu = ZalneLia.My.Forms.Menu_Utama
            Assert.True(menu.Visible)
            Assert.Equal("Login as cabang", menu.ToolStripStatusLabel2.Text)
            Assert.Equal("JKT", menu.ToolStripStatusLabel5.Tag)
            Assert.False(menu.ButtonItem43.Visible)   ' master_group.provinsi = "0|0|0|0|0"
            Assert.True(menu.ButtonItem13.Visible)    ' entry_sales_order = "1|1|1|1|1"
            Assert.Equal("1|1|1|1|1", menu.ButtonItem13.Tag)
            Assert.False(menu.ButtonItem91.Visible)   ' Inventory Transactions: process_inventory_transaction = "0|0|0|0|0"
            Assert.True(menu.ButtonItem93.Visible)    ' Credit Notes Posting: process_entry_credit_notes = "1|1|1|1|1"
            ClickItem(menu.ButtonItem38)              ' Switch User
            Assert.True(ZalneLia.My.Forms.LoginForm.Visible)
            Assert.Equal("", ZalneLia.My.Forms.LoginForm.UsernameTextBox.Text)
        End Using
    End Sub

    <Fact> Public Sub SignIn_WrongPassword_IsDenied()
        Using mb As New MsgBoxCatcher()
            SignIn("cabang", "wrong", mb)
            Assert.Contains("Sorry, Access Denied", mb.Seen)
            Assert.True(ZalneLia.My.Forms.LoginForm.Visible)
        End Using
    End Sub
End Class
