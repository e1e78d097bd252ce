Imports MySql.Data.MySqlClient

Partial Public Class scheme_bonus_triwulan_demo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one row per record. The item text is the bonus number, SubItems 1 to 19 follow the
    ''' columns built by DataGrid_datafield, and Tag carries the record's nomor, which ubah_Click
    ''' and hapus_Click read back as the row id.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    ''' <summary>
    ''' The save button is enabled only in edit mode, set by
    ''' scheme_bonus_triwulan_demo_Active_False. TextBox3's Enter key lands here, so a keyboard user
    ''' can finish the form and save it.
    ''' </summary>
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' Holds the bonus amount. TextBox3_TextChanged keeps it formatted as a whole number with
    ''' thousands separators, and simpan_Click strips the dots before storing it.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds the target amount, stored as target_per_bulan. It is formatted the same way as
    ''' TextBox3 by TextBox2_TextChanged.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds the starting year of Triwulan I. It is the first entry returned by isian_triwulan, so
    ''' it maps to column year_awal_triwulan1.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Maps to value_cummulative. It is saved as "1" or "0" and shown in the list as "Yes" or "No".
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Holds the starting month of Triwulan I. Like every month box,
    ''' scheme_bonus_triwulan_demo_text_kosong resets it to "January".
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the starting month of Triwulan II, bulan_awal_triwulan2, at index 5 of isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the ending month of Triwulan II, bulan_akhir_triwulan2, at index 7 of isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the ending month of Triwulan I, bulan_akhir_triwulan1, at index 3 of isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the starting month of Triwulan III, bulan_awal_triwulan3, at index 9 of
    ''' isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the ending month of Triwulan III, bulan_akhir_triwulan3, at index 11 of
    ''' isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the starting month of Triwulan IV, bulan_awal_triwulan4, at index 13 of
    ''' isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the ending month of Triwulan IV, bulan_akhir_triwulan4, the last entry of
    ''' isian_triwulan.
    ''' </summary>
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Only digits, backspace (8) and Enter (13) get through; any other key beeps and is swallowed
    ''' by setting KeyChar to Chr(0). Enter moves focus on to CheckBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            CheckBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Returns the text as a whole number with thousands separators, such as "1234.9" becoming
    ''' "1,234". Text that is not numeric comes back as "0". Empty text is returned unchanged.
    ''' </summary>
    Public Function format_currency(ByVal nilaitxt As String) As String

        Dim nilai As String
        Dim nilaitxt2 As Double
        Dim posisi As Integer
        If Len(nilaitxt) > 0 Then
            ' Only when the text starts with "." are all dots removed, so ".5" becomes "5".
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"

            Else
                ' Commas are stripped before the number is parsed, and Int drops any fraction.
                ' Double rounds digits past about 15 significant places.
                nilaitxt2 = Int(Replace(nilaitxt, ",", ""))
                ' A value of 0 formats to an empty string under "##,#", so a lone 0 leaves nothing
                ' in the field.
                nilai = nilaitxt2.ToString("##,#")
                ' When the text is already in its formatted form, the caret is left alone.
                If Not nilaitxt = nilai Then
                    ' The caret keeps its distance from the end of the text. For "1,2345" with the
                    ' caret at 6, posisi is 0, so in "12,345" it goes back to 6. The caret
                    ' position used is always TextBox2's.
                    posisi = nilaitxt.Length - TextBox2.SelectionStart
                    nilaitxt = nilai
                    ' If the formatted text is shorter than that distance, the caret goes to the
                    ' start instead of becoming negative.
                    If nilaitxt.Length - posisi < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = nilaitxt.Length - posisi
                    End If
                End If
            End If
        End If
        Return nilaitxt

    End Function
    Public Function pengaturan1(ByVal persen As Integer) As Integer
        ' Returns the given percent of list_data.ListView1's width, truncated. A width of 800 at
        ' 25 gives 200.
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Takes the same digit-only filter as TextBox2. The Enter chain starts at TextBox7, moves to
    ''' this starting year of Triwulan I, then to its starting month in ComboBox1.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the ending year of Triwulan I. Enter passes focus to that quarter's ending
    ''' month in ComboBox2.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox2.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the starting year of Triwulan II. Enter passes focus to ComboBox3, the
    ''' matching starting month.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox3.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the ending year of Triwulan II. Enter passes focus to ComboBox4.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox4.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the starting year of Triwulan III. Enter passes focus to ComboBox5.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox5.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the ending year of Triwulan III. Enter passes focus to ComboBox6.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox6.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the starting year of Triwulan IV. Enter passes focus to ComboBox7.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox7.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the ending year of Triwulan IV. Enter passes focus to ComboBox8, the last
    ''' month box of the quarters.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            ComboBox8.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' TextBox3 is the last field in the Enter chain, so Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> Chr(8) And e.KeyChar <> Chr(13) Then
            Beep()
            e.KeyChar = Chr(0)
        ElseIf e.KeyChar = Chr(13) Then
            Me.simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub

    ''' <summary>
    ''' Assigning Text here raises TextChanged again. The second pass finds the text equal to its
    ''' formatted form and stops, so the equality check must stay in place.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Len(TextBox3.Text) > 0 Then
            ' A leading dot makes every dot vanish from the field. That new assignment raises
            ' TextChanged again before this pass goes on.
            If TextBox3.Text.Substring(0, 1) = "." Then
                TextBox3.Text = Replace(TextBox3.Text, ".", "")
            End If
            ' Text that is not numeric is replaced by "0". The nested TextChanged then finds "0"
            ' already equal to its "#,0" form and leaves it alone.
            If Not IsNumeric(TextBox3.Text) Then
                TextBox3.Text = "0"

            Else
                Dim angka1 As String
                Dim angka2 As Double
                Dim posisi As Integer
                ' Commas are dropped and Int truncates, so "1,234.9" becomes 1234 and is shown as
                ' "1,234". Unlike format_currency's "##,#", the "#,0" pattern shows a zero as "0"
                ' rather than an empty string.
                angka2 = Int(Replace(TextBox3.Text, ",", ""))
                angka1 = angka2.ToString("#,0")
                If Not TextBox3.Text = angka1 Then
                    ' The caret keeps its distance from the end of the text. Typing "12345" with
                    ' the caret at 5 gives posisi 0; the text becomes "12,345" and the caret moves
                    ' to 6, still at the end.
                    posisi = TextBox3.Text.Length - TextBox3.SelectionStart
                    TextBox3.Text = angka1
                    ' A negative SelectionStart is not allowed, so it is clamped to 0.
                    If TextBox3.Text.Length - posisi < 0 Then
                        TextBox3.SelectionStart = 0
                    Else
                        TextBox3.SelectionStart = TextBox3.Text.Length - posisi
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does the same formatting for the target field as TextBox3_TextChanged does for the bonus.
    ''' Loading a row through scheme_bonus_triwulan_demo_datafield also passes through here and is
    ''' reformatted.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Len(TextBox2.Text) > 0 Then
            If TextBox2.Text.Substring(0, 1) = "." Then
                TextBox2.Text = Replace(TextBox2.Text, ".", "")
            End If
            If Not IsNumeric(TextBox2.Text) Then
                TextBox2.Text = "0"

            Else
                Dim angka1 As String
                Dim angka2 As Double
                Dim posisi As Integer
                angka2 = Int(Replace(TextBox2.Text, ",", ""))
                angka1 = angka2.ToString("#,0")
                If Not TextBox2.Text = angka1 Then
                    posisi = TextBox2.Text.Length - TextBox2.SelectionStart
                    TextBox2.Text = angka1
                    If TextBox2.Text.Length - posisi < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = TextBox2.Text.Length - posisi
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' TextBox7 accepts any key except the apostrophe. Enter starts the chain at TextBox1.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' TextBox7 holds the bonus number, which pengecekan requires to be unique among the stored
        ' rows.
        If e.KeyChar = Chr(13) Then
            TextBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If

    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Holds the form's mode: 1 while adding, 2 while editing and 10 while browsing.
    ''' scheme_bonus_triwulan_demo_Active_False and simpan_Click both branch on it, so it must be
    ''' set before either runs.
    ''' </summary>
    Dim button As Byte
    ''' <summary>
    ''' Holds the nomor of the row being edited, or 0 while adding. pengecekan leaves this row out
    ''' of its duplicate check, and the update in simpan_Click targets it.
    ''' </summary>
    Dim id As Integer
    ''' <summary>
    ''' pengecekan sets this to the outcome of its checks, and simpan_Click reads it afterwards
    ''' instead of the function's return value.
    ''' </summary>
    Dim cek_valid As Boolean

    ''' <summary>
    ''' The fields of the four quarters in the column order of the list: starting year, starting
    ''' month, ending year, ending month of Triwulan I, then II, III and IV.
    ''' </summary>
    Function isian_triwulan() As Object()
        ' This order has to match list columns 1 to 16, SubItems 1 to 16 in execute_commandsql and
        ' the names built in simpan_Click from i Mod 4 and i \ 4 + 1. Reordering any one of them
        ' on its own would save or show values under the wrong quarter.
        Return New Object() {TextBox1, ComboBox1, TextBox4, ComboBox2, TextBox5, ComboBox3, TextBox6, ComboBox4, TextBox8, ComboBox5, TextBox9, ComboBox6, TextBox10, ComboBox7, TextBox11, ComboBox8}
    End Function

    Private Sub scheme_bonus_triwulan_demo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = 0
            .Top = 0
            .Height = 660
            .Width = 962
        End With
        ' Searching defaults to the year columns; see kolom_cari.
        ComboBox14.Text = "Year"
        ' The form opens in browse mode before the fields are cleared and the list is loaded.
        button = 10
        scheme_bonus_triwulan_demo_text_kosong()
        ' refreshall loads the first page, applies the user's rights and fills the paging bar.
        ' scheme_bonus_triwulan_demo_Active_True does not touch Add, Edit, Delete or Print, so the
        ' rights set here stay in effect.
        refreshall()
        scheme_bonus_triwulan_demo_Active_True()
        Panel3.Visible = False
        Me.Tag = ""
        ' The first row is selected only when at least one record came back, since Items(0) does
        ' not exist on an empty list.
        If ListView1.Items.Count <> 0 Then
            ListView1.Items(0).Selected = True
        End If
        logging("Open form of master scheme bonus triwulan demo")
    End Sub

    ''' <summary>
    ''' Browse mode. Add, Edit, Delete and Print are left to autorisasi_user, which refreshall runs
    ''' after this in batal_Click and simpan_Click. Return Nothing in a Boolean function yields
    ''' False.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_Active_True() As Boolean
        batal.Enabled = False
        simpan.Enabled = False
        Cari.Enabled = True
        refresh1.Enabled = True
        ToolStrip3.Enabled = True
        Panel1.Visible = False
        ButtonX1.Enabled = True
        keluar.Enabled = True
        TextBox33.Enabled = True
        Return Nothing
    End Function

    ''' <summary>
    ''' Edit mode: every command that could change the list or the paging is locked. On edit
    ''' (button 2) the bonus number is read-only.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_Active_False() As Boolean
        ' Set from button, so tambah_Click and ubah_Click assign button before calling this.
        ' Adding leaves TextBox7 editable on a white background.
        TextBox7.ReadOnly = (button = 2)
        If button = 2 Then
            TextBox7.BackColor = Color.SkyBlue
        Else
            TextBox7.BackColor = Color.White
        End If
        tambah.Enabled = False
        ubah.Enabled = False
        hapus.Enabled = False
        batal.Enabled = True
        simpan.Enabled = True
        Cari.Enabled = False
        cetak.Enabled = False
        refresh1.Enabled = False
        ToolStrip3.Enabled = False
        Panel1.Visible = True
        ButtonX1.Enabled = False
        keluar.Enabled = False
        TextBox33.Enabled = False
        Return Nothing
    End Function

    ''' <summary>
    ''' Clearing TextBox2 and TextBox3 raises their TextChanged handlers. Those handlers do nothing
    ''' on empty text, so the fields stay blank.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_text_kosong() As Boolean
        For Each isian As Object In isian_triwulan()
            If TypeOf isian Is ComboBox Then isian.Text = "January" Else isian.Text = ""
        Next
        TextBox7.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        CheckBox1.Checked = False
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the selected row into the fields, in the column order of the "select" case of
    ''' execute_commandsql.
    ''' </summary>
    Function scheme_bonus_triwulan_demo_datafield() As Boolean
        ' Needs a selected row, because SelectedItems(0) fails otherwise. ubah_Click returns early
        ' when nothing is selected.
        Dim isian() As Object = isian_triwulan()
        TextBox7.Text = ListView1.SelectedItems(0).Text
        For i As Integer = 0 To 15
            ' The loop is offset by one because SubItem 0 is the bonus number, already copied into
            ' TextBox7.
            isian(i).Text = ListView1.SelectedItems(0).SubItems(i + 1).Text
        Next
        ' SubItem 17 already holds formatted text, and TextBox2_TextChanged formats it again.
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(17).Text
        ' The check box is ticked only when the shown text is exactly "Yes", the label
        ' execute_commandsql gives a stored "1".
        CheckBox1.Checked = (ListView1.SelectedItems(0).SubItems(18).Text = "Yes")
        TextBox3.Text = ListView1.SelectedItems(0).SubItems(19).Text
        Return Nothing
    End Function

    ''' <summary>
    ''' Stops at the first empty required field, then refuses a bonus number another row already
    ''' holds (the row being edited, nomor = id, is left out). simpan_Click reads cek_valid.
    ''' </summary>
    Function pengecekan() As Boolean
        ' The fields are checked in the order of this array, and nama gives the label for the same
        ' index. Both arrays must keep the same length of 11 entries.
        Dim wajib() As TextBox = {TextBox7, TextBox1, TextBox4, TextBox5, TextBox6, TextBox8, TextBox9, TextBox10, TextBox11, TextBox2, TextBox3}
        Dim nama() As String = {"bonus number #", "Year", "Year", "Year", "Year", "Year", "Year", "Year", "Year", "Target", "Bonus"}
        ' Cleared first so that every early return, whether from an empty field or a failed
        ' connection, leaves simpan_Click seeing False.
        cek_valid = False
        For i As Integer = 0 To wajib.Length - 1
            ' Spaces are removed before the length test, so a field of blanks counts as empty.
            If Len(Replace(wajib(i).Text, " ", "")) = 0 Then
                MsgBox("Please fill " & nama(i), MsgBoxStyle.Information, "Information")
                wajib(i).Focus()
                Return False
            End If
        Next
        ' The shared connection is closed, then configured by konek_database, then reopened. If
        ' the configuration fails, cek_valid stays False and nothing is saved.
        conn.Close()
        If konek_database() = False Then Return False
        conn.Open()
        ' While adding, id is 0, so the new bonus number is compared against every row whose nomor
        ' differs from 0. While editing, the row's own number does not count as a duplicate.
        Dim command As New MySqlCommand("select count(*) from scheme_bonus_triwulan_demo where bonus_number = @bonus_number and nomor <> @nomor", conn)
        command.Parameters.AddWithValue("@bonus_number", TextBox7.Text)
        command.Parameters.AddWithValue("@nomor", id)
        ' The count comes back from ExecuteScalar. Any count other than zero rejects the entry.
        cek_valid = (command.ExecuteScalar = 0)
        command.Dispose()
        conn.Close()
        If Not cek_valid Then
            MsgBox("This Rule, already exist", MsgBoxStyle.Information, "Information")
            TextBox7.Focus()
        End If
        Return cek_valid
    End Function

    Private Sub first1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles first1.Click
        limit_awal = 0
        limit_akhir = interval
        ' On the first page limit_akhir equals interval, so the LIMIT takes at most 100 rows
        ' starting at offset 0.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        ' The count query runs after the page is loaded. It refreshes jumlah_record, the "x - y
        ' dari z" label and the enabled state of the four paging buttons.
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub previous1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles previous1.Click
        ' Steps back one page without going below zero. From offset 100 it goes to offset 0 with
        ' limit_akhir 100. From offset 50 it falls to the else branch and also lands on 0.
        If limit_awal - interval >= 0 Then
            limit_awal = limit_awal - interval
            limit_akhir = limit_awal + interval
        Else
            limit_awal = 0
            limit_akhir = interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub next1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles next1.Click
        ' Moves forward one page. With 250 records and offsets 100 to 200, adding 100 gives 300,
        ' which exceeds 250. So limit_akhir becomes 250 and limit_awal becomes 200, and the last
        ' 50 rows load.
        If limit_akhir + interval <= jumlah_record Then
            limit_akhir = limit_akhir + interval
            limit_awal = limit_akhir - interval
        Else
            limit_akhir = jumlah_record
            limit_awal = limit_awal + interval
        End If
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub last1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles last1.Click
        ' Finds the offset of the last page. With 250 records it is 249 minus 49, giving 200. With
        ' 100 records or fewer the test fails and the offset is 0.
        If jumlah_record - interval > 0 Then
            limit_awal = (jumlah_record - 1) - ((jumlah_record - 1) Mod interval)
        Else
            limit_awal = 0
        End If
        limit_akhir = jumlah_record
        ' The LIMIT count here is limit_akhir, the total record count, which is at least the
        ' number of rows left. The query therefore returns every row from limit_awal to the end.
        execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & limit_akhir, "select", "")
        execute_commandsql(commandsql_umumqount, "navigasi", "")
    End Sub

    Private Sub tambah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tambah.Click
        ' button is set before scheme_bonus_triwulan_demo_Active_False runs, because that method
        ' reads it to decide whether TextBox7 is editable.
        button = 1
        scheme_bonus_triwulan_demo_text_kosong()
        scheme_bonus_triwulan_demo_Active_False()
        id = 0
        TextBox7.Focus()
        ' The list is locked so the selection cannot change while the form is in edit mode.
        ListView1.Enabled = False
    End Sub

    Private Sub ubah_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ubah.Click
        ' An empty list turns off Edit and Delete and leaves the form in browse mode.
        If ListView1.Items.Count = 0 Then
            hapus.Enabled = False
            ubah.Enabled = False
            Return
        ElseIf ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        ' Mode 2 makes TextBox7 read-only once scheme_bonus_triwulan_demo_Active_False runs. The
        ' bonus number therefore cannot change during an edit.
        button = 2
        scheme_bonus_triwulan_demo_datafield()
        scheme_bonus_triwulan_demo_Active_False()
        ' Tag holds the nomor as text; it is converted here so pengecekan and the update can use
        ' it.
        id = ListView1.SelectedItems(0).Tag
        ListView1.Enabled = False
        TextBox1.Focus()
    End Sub

    Private Sub hapus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hapus.Click
        If ListView1.SelectedItems.Count = 0 Then Return
        If MsgBox("Are you sure this record will be deleted?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Information") = MsgBoxResult.No Then Return
        id = ListView1.SelectedItems(0).Tag
        ' The delete statement goes to the Case Else branch of execute_commandsql, which runs it
        ' through ExecuteReader. That branch reports "done" whenever a connection was made.
        If execute_commandsql("delete from scheme_bonus_triwulan_demo where nomor = " & Int(id), "delete", "") = "done" Then
            ' The log reads the selected row before refreshall clears the list, so this order has
            ' to stay.
            logging("delete data scheme bonus triwulan demo [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "]")
            refreshall()
            MsgBox("Done", MsgBoxStyle.Information, "Information")
        Else
            refreshall()
            MsgBox("Record can not be removed", MsgBoxStyle.Information, "Information")
        End If
    End Sub

    Private Sub refresh1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles refresh1.Click
        refreshall()
    End Sub

    ''' <summary>
    ''' Back to every record on page one: rebuilds the columns, reloads the list, the rights and
    ''' the paging bar.
    ''' </summary>
    Function refreshall() As Boolean
        ' Paging returns to offset 0. The list is cleared with its columns, which
        ' DataGrid_datafield then rebuilds.
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        ' The unfiltered query replaces any earlier search query, so the paging buttons go back to
        ' showing every record.
        commandsql_umum = "select * from scheme_bonus_triwulan_demo order by bonus_number,nomor asc "
        ' When the page cannot be loaded, the rights and the paging bar are left as they were and
        ' False is returned.
        If execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "") <> "done" Then Return False
        autorisasi_user()
        commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo order by bonus_number,nomor asc"
        execute_commandsql(commandsql_umumqount, "navigasi", "")
        Return True
    End Function

    Private Sub batal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles batal.Click
        ' Cancel drops what was typed, returns to browse mode and reloads the list, which also
        ' restores the rights through refreshall.
        button = 10
        scheme_bonus_triwulan_demo_text_kosong()
        scheme_bonus_triwulan_demo_Active_True()
        ListView1.Enabled = True
        refreshall()
    End Sub

    Private Sub keluar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles keluar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' button 1 adds, 2 updates the row nomor = id; the target and bonus are stored without the
    ''' "." thousands separators.
    ''' </summary>
    Private Sub simpan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles simpan.Click
        ' In browse mode, with button 10, nothing is written. Only the reset steps at the end run.
        If button = 1 Or button = 2 Then
            ' Validation has to pass before the command is built. A failed check leaves the form
            ' in edit mode with the entered data intact.
            pengecekan()
            If cek_valid = False Then Return
            Dim isian() As Object = isian_triwulan()
            Dim command As New MySqlCommand("", conn)
            ' Both the insert and the update use MySQL's SET form, so the same column list kolom
            ' serves both statements.
            Dim kolom As String = "bonus_number = @bonus_number, target_per_bulan = @target_per_bulan, value_cummulative = @value_cummulative, bonus = @bonus"
            command.Parameters.AddWithValue("@bonus_number", TextBox7.Text)
            ' Dots are stripped, so a target shown as "1.500.000" is stored as "1500000".
            command.Parameters.AddWithValue("@target_per_bulan", Replace(TextBox2.Text, ".", ""))
            command.Parameters.AddWithValue("@value_cummulative", If(CheckBox1.Checked, "1", "0"))
            command.Parameters.AddWithValue("@bonus", Replace(TextBox3.Text, ".", ""))
            For i As Integer = 0 To 15
                ' At i = 5, i Mod 4 picks "bulan_awal" and i \ 4 + 1 gives 2, making
                ' "bulan_awal_triwulan2". That matches ComboBox3 at index 5 of isian_triwulan.
                Dim nama As String = Split("year_awal,bulan_awal,year_akhir,bulan_akhir", ",")(i Mod 4) & "_triwulan" & (i \ 4 + 1)
                kolom = kolom & ", " & nama & " = @" & nama
                command.Parameters.AddWithValue("@" & nama, isian(i).Text)
            Next
            If button = 1 Then
                command.CommandText = "insert into scheme_bonus_triwulan_demo set " & kolom
            Else
                command.CommandText = "update scheme_bonus_triwulan_demo set " & kolom & " where nomor = @nomor"
                ' Named parameters bind by name, so adding @nomor last does not matter.
                command.Parameters.AddWithValue("@nomor", id)
            End If
            ' The command was created on the shared connection, which is reconfigured and reopened
            ' here before the write.
            conn.Close()
            If konek_database() = False Then Return
            conn.Open()
            command.ExecuteNonQuery()
            command.Dispose()
            conn.Close()
            If button = 1 Then
                logging("add data scheme bonus triwulan demo [" & TextBox7.Text & "," & TextBox1.Text & "," & ComboBox1.Text & "]")
            Else
                ' The old values come from the row that is still selected, so this log line must
                ' run before refreshall rebuilds the list.
                logging("edit data scheme bonus triwulan demo [" & TextBox7.Text & "," & TextBox1.Text & "," & ComboBox1.Text & "] and Old data [" & ListView1.SelectedItems(0).Text & "," & ListView1.SelectedItems(0).SubItems(1).Text & "," & ListView1.SelectedItems(0).SubItems(2).Text & "]")
            End If
        End If
        ' After saving, or after a click in browse mode, the fields are cleared, browse mode
        ' returns, the list reloads with the rights and the list is unlocked.
        scheme_bonus_triwulan_demo_text_kosong()
        scheme_bonus_triwulan_demo_Active_True()
        refreshall()
        ListView1.Enabled = True
        button = 10
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the Cari button.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        If e.KeyChar = ChrW(13) Then
            cari_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' limit_awal is the offset of the first row on the page and limit_akhir the offset just past
    ''' it. jumlah_record is the total from the last count query, which the paging handlers use to
    ''' clamp.
    ''' </summary>
    Dim limit_awal, limit_akhir, jumlah_record As Integer
    ''' <summary>
    ''' The page size: every first, previous, next and search query asks for at most this many rows.
    ''' </summary>
    Dim interval As Integer = 100
    ''' <summary>
    ''' Hold the current list query without its LIMIT and its matching count query. refreshall and
    ''' cari_Click set them, and the paging buttons reuse them.
    ''' </summary>
    Dim commandsql_umum, commandsql_umumqount As String
    Dim item As ListViewItem
    ''' <summary>
    ''' The text of the last search; execute_commandsql hands it to every query as @cari, so the
    ''' paging buttons stay inside the search result.
    ''' </summary>
    Dim kata_cari As String = ""

    Function konek_database() As Boolean
        ' The connection file named vndlnx.dll must exist and must not read as "rusak". Its
        ' "|"-separated fields 1 to 4 are passed to connect_database1, and the result decides
        ' success.
        If cek_file_koneksi("vndlnx.dll") Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                Return False
            Else
                If connect_database1(Split(baca_file_koneksi("vndlnx.dll"), "|")(1), Split(baca_file_koneksi("vndlnx.dll"), "|")(2), Split(baca_file_koneksi("vndlnx.dll"), "|")(3), Split(baca_file_koneksi("vndlnx.dll"), "|")(4)) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fields 0 to 3 of the menu item's Tag drive Add, Edit, Delete and Print; "0" disables.
    ''' </summary>
    Public Function autorisasi_user() As Boolean
        ' For example, a Tag of "1|0|1|1" disables only Edit.
        tambah.Enabled = Split(Menu_Utama.ButtonItem122.Tag, "|")(0) <> "0"
        ubah.Enabled = Split(Menu_Utama.ButtonItem122.Tag, "|")(1) <> "0"
        hapus.Enabled = Split(Menu_Utama.ButtonItem122.Tag, "|")(2) <> "0"
        cetak.Enabled = Split(Menu_Utama.ButtonItem122.Tag, "|")(3) <> "0"
        Return True
    End Function

    ''' <summary>
    ''' Builds 20 columns: the bonus number, four columns for each of the four quarters, then
    ''' target, cumulative flag and bonus. This must match the SubItems that execute_commandsql adds
    ''' per row.
    ''' </summary>
    Function DataGrid_datafield() As Boolean
        ' The columns are cleared first so that each rebuild, such as one on every resize, does
        ' not add duplicates.
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("Nomor Bonus", pengaturan(5), HorizontalAlignment.Center)
        For Each triwulan As String In New String() {"I", "II", "III", "IV"}
            ListView1.Columns.Add("Triwulan " & triwulan & " starting Year", pengaturan(5), HorizontalAlignment.Center)
            ListView1.Columns.Add("Triwulan " & triwulan & " starting Month", pengaturan(5), HorizontalAlignment.Center)
            ListView1.Columns.Add("Triwulan " & triwulan & " Ending Year", pengaturan(5), HorizontalAlignment.Center)
            ListView1.Columns.Add("Triwulan " & triwulan & " Ending Month", pengaturan(5), HorizontalAlignment.Center)
        Next
        ListView1.Columns.Add("Target (100%)", pengaturan(5), HorizontalAlignment.Right)
        ListView1.Columns.Add("Value Cummulative", pengaturan(5), HorizontalAlignment.Center)
        ListView1.Columns.Add("Bonus", pengaturan(5), HorizontalAlignment.Right)
        ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
        Return Nothing
    End Function

    Function pengaturan(ByVal persen As Integer) As Integer
        ' For example, a list 900 pixels wide at 5 percent gives columns 45 pixels wide.
        Return Int(ListView1.Width * persen / 100)
    End Function

    ''' <summary>
    ''' Returns "done", "fail" (no connection) or, for "count", the count as text. "select" fills
    ''' ListView1 and "navigasi" sets the paging label and buttons.
    ''' </summary>
    Function execute_commandsql(ByVal commandsql As String, ByVal jenis_query As String, ByVal nama_tabel As String) As String
        Dim command As MySqlCommand
        Dim dataread As MySqlDataReader
        Dim pesan As String = ""
        ' The shared connection is closed first so that Open starts from a closed connection
        ' whatever the previous call left behind.
        conn.Close()
        If konek_database() = True Then
            conn.Open()
            command = New MySqlCommand(commandsql, conn)
            ' The search text is wrapped for LIKE, so "12" becomes "%12%". The parameter is added
            ' to every command, including those that do not use it.
            command.Parameters.AddWithValue("@cari", "%" & kata_cari & "%")
            Select Case jenis_query
                Case "select"
                    ListView1.Items.Clear()
                    dataread = command.ExecuteReader
                    Dim baris As Integer = 0
                    While dataread.Read = True
                        ' Columns are read by name, so a change in the table's column order does
                        ' not affect the list.
                        item = ListView1.Items.Add(dataread.GetString("bonus_number"))
                        For triwulan As Integer = 1 To 4
                            item.SubItems.Add(dataread.GetString("year_awal_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("bulan_awal_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("year_akhir_triwulan" & triwulan))
                            item.SubItems.Add(dataread.GetString("bulan_akhir_triwulan" & triwulan))
                        Next
                        ' Amounts go through format_currency, so the list shows them truncated to
                        ' whole numbers with separators.
                        item.SubItems.Add(format_currency(dataread.GetString("target_per_bulan")))
                        If dataread.GetString("value_cummulative") = "1" Then
                            item.SubItems.Add("Yes")
                        Else
                            item.SubItems.Add("No")
                        End If
                        item.SubItems.Add(format_currency(dataread.GetString("bonus")))
                        ' The nomor goes in Tag rather than in a visible column, and ubah_Click
                        ' and hapus_Click read it from there.
                        item.Tag = dataread.GetString("nomor")
                        ' Even rows get a light blue background and odd rows white, counted within
                        ' the page.
                        If baris Mod 2 = 0 Then
                            item.BackColor = Color.FromArgb(223, 237, 254)
                        Else
                            item.BackColor = Color.White
                        End If
                        baris = baris + 1
                    End While
                    dataread.Close()
                    command.Dispose()
                    pesan = "done"
                Case "count"
                    jumlah_record = command.ExecuteScalar
                    pesan = Str(jumlah_record)
                    command.Dispose()
                Case "navigasi"
                    jumlah_record = command.ExecuteScalar
                    ' Picks the page label. With 250 records on offsets 200 to 250 the label reads
                    ' "201 - 250 dari 250". With no records it reads "0 - 0 dari 0".
                    If jumlah_record <= limit_awal Then
                        ToolStripLabel4.Text = jumlah_record & " - " & jumlah_record & " dari " & jumlah_record
                    ElseIf jumlah_record <= limit_akhir Then
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & jumlah_record & " dari " & jumlah_record
                    Else
                        ToolStripLabel4.Text = limit_awal + 1 & " - " & limit_akhir & " dari " & jumlah_record
                    End If
                    ' Back buttons are active only past the first page, and forward buttons only
                    ' while records remain beyond limit_akhir.
                    first1.Enabled = limit_awal > 0
                    previous1.Enabled = limit_awal > 0
                    next1.Enabled = jumlah_record > limit_akhir
                    last1.Enabled = jumlah_record > limit_akhir
                    command.Dispose()
                    pesan = "done"
                ' Any other kind, such as "delete", is executed through ExecuteReader and its
                ' reader closed at once.
                Case Else
                    dataread = command.ExecuteReader
                    dataread.Close()
                    command.Dispose()
                    pesan = "done"
            End Select
            conn.Close()
            conn2.Close()
        Else
            pesan = "fail"
        End If
        Return pesan
    End Function

    ''' <summary>
    ''' The columns the search chosen in ComboBox14 looks in: the bonus number, the eight quarter
    ''' years or the eight quarter months. Any other choice searches nothing.
    ''' </summary>
    Function kolom_cari() As String()
        Dim kolom As New List(Of String)
        ' "Year" adds two columns per quarter, eight in all; "Month" does the same with the month
        ' columns.
        For triwulan As Integer = 1 To 4
            Select Case ComboBox14.Text
                Case "Year"
                    kolom.Add("year_awal_triwulan" & triwulan)
                    kolom.Add("year_akhir_triwulan" & triwulan)
                Case "Month"
                    kolom.Add("bulan_awal_triwulan" & triwulan)
                    kolom.Add("bulan_akhir_triwulan" & triwulan)
            End Select
        Next
        ' The bonus number is added outside the loop so that it appears once.
        If ComboBox14.Text = "Bonus Number" Then kolom.Add("bonus_number")
        Return kolom.ToArray
    End Function

    Private Sub cari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cari.Click
        limit_awal = 0
        limit_akhir = interval
        conn.Close()
        ListView1.Clear()
        DataGrid_datafield()
        ' The search text is stored before any query, because every later paging query binds it as
        ' @cari.
        kata_cari = TextBox33.Text
        Dim kolom() As String = kolom_cari()
        ' When no column applies, the list keeps its rebuilt empty columns and no query runs. The
        ' paging bar keeps its last values.
        If kolom.Length <> 0 Then
            ' For "Bonus Number" the filter is " where bonus_number like @cari". For "Year" it
            ' chains eight "like @cari" tests joined with "or".
            Dim syarat As String = " where " & Join(kolom, " like @cari or ") & " like @cari"
            commandsql_umum = "select * from scheme_bonus_triwulan_demo" & syarat & " order by bonus_number,nomor asc "
            execute_commandsql(commandsql_umum & " limit " & limit_awal & "," & interval, "select", "")
            ' The count query uses the same filter without ORDER BY, so the paging totals match
            ' the filtered list.
            commandsql_umumqount = "select count(*) from scheme_bonus_triwulan_demo" & syarat
            execute_commandsql(commandsql_umumqount, "navigasi", "")
        End If
        autorisasi_user()
    End Sub

    ''' <summary>
    ''' Runs the search, then opens the report with the same filter as a selection formula.
    ''' </summary>
    Private Sub cetak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cetak.Click
        Dim kriteria_cetak As String = ""
        ' The search runs first so the list on screen matches what the report will select.
        cari_Click(Nothing, Nothing)
        Dim kolom() As String = kolom_cari()
        ' Apostrophes are doubled inside the selection formula's quoted text, and * surrounds the
        ' term so that any part may match.
        Dim kata As String = "} like '*" & Replace(TextBox33.Text, "'", "''") & "*'"
        If kolom.Length <> 0 Then
            ' For "Bonus Number" and the text A1, this gives
            ' {scheme_bonus_triwulan_demo.bonus_number} like '*A1*'. With no columns the criteria
            ' stay empty.
            kriteria_cetak = "{scheme_bonus_triwulan_demo." & Join(kolom, kata & " or {scheme_bonus_triwulan_demo.") & kata
        End If
        ' form_cetak receives the title, report file, criteria and a trailing "1" as "|"-separated
        ' parts of its Tag before it is shown.
        form_cetak.Tag = "Print Of Bonus Triwulan Demo|" & App_Path() & "scheme_bonus_triwulan_demo_cetak.rpt|" & kriteria_cetak & "|1"
        form_cetak.ShowDialog()
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Opens the search panel and hides the button that opened it.
        Panel3.Visible = True
        ButtonX1.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel3.Visible = False
        ButtonX1.Visible = True
        ' The search text is cleared, but kata_cari keeps the last search until the next one runs.
        TextBox33.Text = ""
    End Sub

    Private Sub product_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Rebuilding the columns recomputes their widths as 5 percent of the list's new width.
        DataGrid_datafield()
    End Sub
End Class
