Imports MySql.Data.MySqlClient

Partial Public Class scheme_bonus_triwulan_demo
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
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
            If TextBox3.Text.Substring(0, 1) = "." Then
                TextBox3.Text = Replace(TextBox3.Text, ".", "")
            End If
            If Not IsNumeric(TextBox3.Text) Then
                TextBox3.Text = "0"

            Else
                Dim angka1 As String
                Dim angka2 As Double
                Dim posisi As Integer
                angka2 = Int(Replace(TextBox3.Text, ",", ""))
                angka1 = angka2.ToString("##,#")
                If Not TextBox3.Text = angka1 Then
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
                angka1 = angka2.ToString("##,#")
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
End Class
