' Keeps the form's amount boxes as grouped whole numbers while the user types: each TextChanged
' handler strips commas, floors the value, writes it back with a "#,0" pattern and puts the caret
' back at the same distance from the right end. Writing Text inside a handler raises that handler
' once more, and the nested pass finds the text already formatted, which ends the loop. Each
' ComboBox handler shows or hides one paired amount box and resets it to "0", which then passes
' through that box's formatter. format_currency applies similar steps to a string but uses
' TextBox2's caret.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports MySql.Data.MySqlClient
Partial Public Class scheme_bonus_year_2in1_back
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives focus when Enter is pressed in TextBox18, so the keyboard path goes from that
    ''' amount straight to this button.
    ''' </summary>
    Friend WithEvents simpan As DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' Only digits, backspace and Enter pass the first test. Any other key beeps and has its character
    ''' replaced with an empty one.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        ' The comparison is on character order, so '.', ',' and '-' all fail it; Chr(8) is
        ' backspace and Chr(13) is Enter. Pasted text does not raise KeyPress, so
        ' TextBox18_TextChanged still checks whatever reaches the box.
        If (e.KeyChar < "0" Or e.KeyChar > "9") And (e.KeyChar <> Chr(8)) And (e.KeyChar <> Chr(13)) Then
            Beep() : e.KeyChar = ""
        ElseIf e.KeyChar = Chr(13) Then
            ' Enter is let through here and only moves focus on to simpan.
            simpan.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep() : e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns nilaitxt as a floored whole number grouped with "##,#". It reads and sets
    ''' TextBox2.SelectionStart whatever string is passed, so the caret arithmetic only lines up
    ''' with the text when nilaitxt is TextBox2.Text.
    ''' </summary>
    Public Function format_currency(ByVal nilaitxt As String) As String
        Dim strTemp As String
        Dim curTemp As Double
        Dim nStrLen As Integer
        ' An empty string skips every step and comes back unchanged.
        If Len(nilaitxt) > 0 Then
            ' Only a leading dot triggers this, but then every dot in the string is removed: ".5"
            ' becomes "5".
            If nilaitxt.Substring(0, 1) = "." Then
                nilaitxt = Replace(nilaitxt, ".", "")
            End If
            ' Non-numeric input comes back as "0" without grouping, and the caret is not touched.
            If Not IsNumeric(nilaitxt) Then
                nilaitxt = "0"
            Else
                'Value is valid
                curTemp = Int(Replace(nilaitxt, ",", ""))
                ' Int floors after the commas are stripped: "1,234.9" gives 1234 and then "1,234".
                ' With "##,#" a zero formats as an empty string, so input "0" differs from strTemp
                ' and is returned as "".
                strTemp = curTemp.ToString("##,#")
                If nilaitxt <> strTemp Then
                    ' nStrLen is the number of characters to the right of the caret before the
                    ' rewrite, and holding it fixed keeps the caret beside the same digits.
                    ' Example: "1234" with the caret at 2 gives nStrLen 2, and "1,234" then puts
                    ' the caret at 5 - 2 = 3, still before "34".
                    nStrLen = nilaitxt.Length - TextBox2.SelectionStart
                    nilaitxt = strTemp
                    ' The result goes negative when the new text is shorter than the old tail:
                    ' "0005" with the caret at 0 gives nStrLen 4, but "5" has length 1, so the
                    ' caret is clamped to 0.
                    If nilaitxt.Length - nStrLen < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = nilaitxt.Length - nStrLen
                    End If
                End If
            End If
        End If
        ' Yields the regrouped text, "0" for non-numeric input, or the input itself when it is
        ' empty or already equals the formatted form.
        Return nilaitxt
    End Function

    ''' <summary>
    ''' Takes persen percent of list_data.ListView1's width and floors it: a width of 850 with
    ''' persen 15 gives 127.5, returned as 127.
    ''' </summary>
    Public Function pengaturan1(ByVal persen As Integer) As Integer
        Return Int(list_data.ListView1.Width * persen / 100)
    End Function
    ''' <summary>
    ''' Formats TextBox2 in place by the same rules as format_currency, but a zero shows as 0.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' An empty box is left empty, so clearing the field does not force "0".
        If Len(TextBox2.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            ' Every Text assignment in this Sub raises TextChanged again before the next line
            ' runs. The nested pass sees text that already matches its formatted form and returns,
            ' so each rewrite causes one extra pass at most.
            If TextBox2.Text.Substring(0, 1) = "." Then
                TextBox2.Text = Replace(TextBox2.Text, ".", "")
            End If
            If Not IsNumeric(TextBox2.Text) Then
                ' Writing "0" re-enters the handler, which formats "0" to "0" and stops. Exit Sub
                ' then skips the caret code.
                TextBox2.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox2.Text, ",", ""))
                ' "#,0" keeps a digit for zero and groups with the current culture's separator, so
                ' with commas "1234567" becomes "1,234,567".
                strTemp = curTemp.ToString("#,0")
                If TextBox2.Text <> strTemp Then
                    ' Measured before the assignment below, because setting Text moves the caret.
                    nStrLen = TextBox2.Text.Length - TextBox2.SelectionStart
                    TextBox2.Text = strTemp
                    If TextBox2.Text.Length - nStrLen < 0 Then
                        TextBox2.SelectionStart = 0
                    Else
                        TextBox2.SelectionStart = TextBox2.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

   
    ''' <summary>
    ''' Works the same way as TextBox2's handler. Typing "12345" with the caret at the end gives
    ''' nStrLen 0, so the box shows "12,345" and the caret stays at the end.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If Len(TextBox7.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox7.Text.Substring(0, 1) = "." Then
                TextBox7.Text = Replace(TextBox7.Text, ".", "")
            End If
            If Not IsNumeric(TextBox7.Text) Then
                TextBox7.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox7.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox7.Text <> strTemp Then
                    nStrLen = TextBox7.Text.Length - TextBox7.SelectionStart
                    TextBox7.Text = strTemp
                    If TextBox7.Text.Length - nStrLen < 0 Then
                        TextBox7.SelectionStart = 0
                    Else
                        TextBox7.SelectionStart = TextBox7.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decimals are dropped: "2500.75" passes IsNumeric, Int floors it to 2500, and the box shows
    ''' "2,500".
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Len(TextBox3.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox3.Text.Substring(0, 1) = "." Then
                TextBox3.Text = Replace(TextBox3.Text, ".", "")
            End If
            If Not IsNumeric(TextBox3.Text) Then
                TextBox3.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox3.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox3.Text <> strTemp Then
                    nStrLen = TextBox3.Text.Length - TextBox3.SelectionStart
                    TextBox3.Text = strTemp
                    If TextBox3.Text.Length - nStrLen < 0 Then
                        TextBox3.SelectionStart = 0
                    Else
                        TextBox3.SelectionStart = TextBox3.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox10 is visible only while ComboBox5 reads "Other". Resets from that combo write "0",
    ''' which passes through here unchanged.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        If Len(TextBox10.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox10.Text.Substring(0, 1) = "." Then
                TextBox10.Text = Replace(TextBox10.Text, ".", "")
            End If
            If Not IsNumeric(TextBox10.Text) Then
                ' Text such as "abc" is replaced by "0", and the grouping and caret steps are
                ' skipped.
                TextBox10.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox10.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox10.Text <> strTemp Then
                    nStrLen = TextBox10.Text.Length - TextBox10.SelectionStart
                    TextBox10.Text = strTemp
                    If TextBox10.Text.Length - nStrLen < 0 Then
                        TextBox10.SelectionStart = 0
                    Else
                        TextBox10.SelectionStart = TextBox10.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Negative values keep their sign but round down rather than toward zero: "-1500.5" floors to
    ''' -1501 and shows as "-1,501".
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Len(TextBox8.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox8.Text.Substring(0, 1) = "." Then
                TextBox8.Text = Replace(TextBox8.Text, ".", "")
            End If
            If Not IsNumeric(TextBox8.Text) Then
                TextBox8.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox8.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox8.Text <> strTemp Then
                    nStrLen = TextBox8.Text.Length - TextBox8.SelectionStart
                    TextBox8.Text = strTemp
                    If TextBox8.Text.Length - nStrLen < 0 Then
                        TextBox8.SelectionStart = 0
                    Else
                        TextBox8.SelectionStart = TextBox8.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paired with ComboBox6, which sets this box to "0" on every selection change.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Len(TextBox11.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox11.Text.Substring(0, 1) = "." Then
                TextBox11.Text = Replace(TextBox11.Text, ".", "")
            End If
            If Not IsNumeric(TextBox11.Text) Then
                TextBox11.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox11.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox11.Text <> strTemp Then
                    nStrLen = TextBox11.Text.Length - TextBox11.SelectionStart
                    TextBox11.Text = strTemp
                    If TextBox11.Text.Length - nStrLen < 0 Then
                        TextBox11.SelectionStart = 0
                    Else
                        TextBox11.SelectionStart = TextBox11.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

   
    ''' <summary>
    ''' A value typed with a leading dot loses all its dots before the numeric test, so ".75" is
    ''' read as 75 and shown as "75".
    ''' </summary>
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If Len(TextBox9.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox9.Text.Substring(0, 1) = "." Then
                TextBox9.Text = Replace(TextBox9.Text, ".", "")
            End If
            If Not IsNumeric(TextBox9.Text) Then
                TextBox9.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox9.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox9.Text <> strTemp Then
                    nStrLen = TextBox9.Text.Length - TextBox9.SelectionStart
                    TextBox9.Text = strTemp
                    If TextBox9.Text.Length - nStrLen < 0 Then
                        TextBox9.SelectionStart = 0
                    Else
                        TextBox9.SelectionStart = TextBox9.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

  
    ''' <summary>
    ''' Paired with ComboBox7, which sets this box to "0" and shows it only for "Other".
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        If Len(TextBox12.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox12.Text.Substring(0, 1) = "." Then
                TextBox12.Text = Replace(TextBox12.Text, ".", "")
            End If
            If Not IsNumeric(TextBox12.Text) Then
                TextBox12.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox12.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox12.Text <> strTemp Then
                    nStrLen = TextBox12.Text.Length - TextBox12.SelectionStart
                    TextBox12.Text = strTemp
                    If TextBox12.Text.Length - nStrLen < 0 Then
                        TextBox12.SelectionStart = 0
                    Else
                        TextBox12.SelectionStart = TextBox12.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leading zeros vanish: "0005" becomes "5". If the caret was at 0, nStrLen 4 exceeds the new
    ''' length of 1 and the caret is clamped to 0.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Len(TextBox13.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox13.Text.Substring(0, 1) = "." Then
                TextBox13.Text = Replace(TextBox13.Text, ".", "")
            End If
            If Not IsNumeric(TextBox13.Text) Then
                TextBox13.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox13.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox13.Text <> strTemp Then
                    nStrLen = TextBox13.Text.Length - TextBox13.SelectionStart
                    TextBox13.Text = strTemp
                    If TextBox13.Text.Length - nStrLen < 0 Then
                        TextBox13.SelectionStart = 0
                    Else
                        TextBox13.SelectionStart = TextBox13.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paired with ComboBox8, which shows this box only for "Other".
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        If Len(TextBox14.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox14.Text.Substring(0, 1) = "." Then
                TextBox14.Text = Replace(TextBox14.Text, ".", "")
            End If
            If Not IsNumeric(TextBox14.Text) Then
                TextBox14.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox14.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox14.Text <> strTemp Then
                    nStrLen = TextBox14.Text.Length - TextBox14.SelectionStart
                    TextBox14.Text = strTemp
                    If TextBox14.Text.Length - nStrLen < 0 Then
                        TextBox14.SelectionStart = 0
                    Else
                        TextBox14.SelectionStart = TextBox14.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

  
    ''' <summary>
    ''' Text that is already grouped, such as "1,000", strips to "1000" and formats back to "1,000".
    ''' Nothing is rewritten and the caret stays where the user put it.
    ''' </summary>
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
        If Len(TextBox15.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox15.Text.Substring(0, 1) = "." Then
                TextBox15.Text = Replace(TextBox15.Text, ".", "")
            End If
            If Not IsNumeric(TextBox15.Text) Then
                TextBox15.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox15.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox15.Text <> strTemp Then
                    nStrLen = TextBox15.Text.Length - TextBox15.SelectionStart
                    TextBox15.Text = strTemp
                    If TextBox15.Text.Length - nStrLen < 0 Then
                        TextBox15.SelectionStart = 0
                    Else
                        TextBox15.SelectionStart = TextBox15.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Paired with ComboBox9, which shows this box only for "Other".
    ''' </summary>
    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
        If Len(TextBox16.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox16.Text.Substring(0, 1) = "." Then
                TextBox16.Text = Replace(TextBox16.Text, ".", "")
            End If
            If Not IsNumeric(TextBox16.Text) Then
                TextBox16.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox16.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox16.Text <> strTemp Then
                    nStrLen = TextBox16.Text.Length - TextBox16.SelectionStart
                    TextBox16.Text = strTemp
                    If TextBox16.Text.Length - nStrLen < 0 Then
                        TextBox16.SelectionStart = 0
                    Else
                        TextBox16.SelectionStart = TextBox16.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When a digit adds a group, the length grows by two but the tail count stays fixed. "999"
    ''' plus a fourth "9" typed at the end becomes "9,999" with the caret still after the last
    ''' digit.
    ''' </summary>
    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        If Len(TextBox17.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox17.Text.Substring(0, 1) = "." Then
                TextBox17.Text = Replace(TextBox17.Text, ".", "")
            End If
            If Not IsNumeric(TextBox17.Text) Then
                TextBox17.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox17.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox17.Text <> strTemp Then
                    nStrLen = TextBox17.Text.Length - TextBox17.SelectionStart
                    TextBox17.Text = strTemp
                    If TextBox17.Text.Length - nStrLen < 0 Then
                        TextBox17.SelectionStart = 0
                    Else
                        TextBox17.SelectionStart = TextBox17.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Besides the KeyPress filter above, this handler checks pasted text. ComboBox10 controls
    ''' whether the box is visible.
    ''' </summary>
    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged
        If Len(TextBox18.Text) > 0 Then
            Dim strTemp As String
            Dim curTemp As Double
            Dim nStrLen As Integer
            If TextBox18.Text.Substring(0, 1) = "." Then
                TextBox18.Text = Replace(TextBox18.Text, ".", "")
            End If
            If Not IsNumeric(TextBox18.Text) Then
                TextBox18.Text = "0"
                Exit Sub
            Else
                'Value is valid
                curTemp = Int(Replace(TextBox18.Text, ",", ""))
                strTemp = curTemp.ToString("#,0")
                If TextBox18.Text <> strTemp Then
                    nStrLen = TextBox18.Text.Length - TextBox18.SelectionStart
                    TextBox18.Text = strTemp
                    If TextBox18.Text.Length - nStrLen < 0 Then
                        TextBox18.SelectionStart = 0
                    Else
                        TextBox18.SelectionStart = TextBox18.Text.Length - nStrLen
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing "Other" shows TextBox10 with its "0" selected, so the first keystroke replaces it.
    ''' Any other choice hides the box and still writes "0", so a hidden box never keeps an earlier
    ''' amount.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text = "Other" Then
            TextBox10.Text = "0"
            TextBox10.SelectAll()
            TextBox10.Visible = True
        Else
            TextBox10.Text = "0"
            TextBox10.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pairing for TextBox11. Writing "0" raises TextBox11_TextChanged, which leaves it as
    ''' "0".
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If ComboBox6.Text = "Other" Then
            TextBox11.Text = "0"
            TextBox11.SelectAll()
            TextBox11.Visible = True
        Else
            TextBox11.Text = "0"
            TextBox11.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pairing for TextBox12. SelectAll runs before the box becomes visible, and the selection
    ''' is kept for the first keystroke once shown.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.Text = "Other" Then
            TextBox12.Text = "0"
            TextBox12.SelectAll()
            TextBox12.Visible = True
        Else
            TextBox12.Text = "0"
            TextBox12.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Here the box is made visible before its text is reset and selected. TextBox14 ends with a
    ''' selected "0", as in the other combo handlers.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        If ComboBox8.Text = "Other" Then
            TextBox14.Visible = True
            TextBox14.Text = "0"
            TextBox14.SelectAll()
        Else
            TextBox14.Text = "0"
            TextBox14.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Same visible-then-reset order, applied to TextBox16.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text = "Other" Then
            TextBox16.Visible = True
            TextBox16.Text = "0"
            TextBox16.SelectAll()
        Else
            TextBox16.Text = "0"
            TextBox16.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same visible-then-reset order, applied to TextBox18, whose KeyPress handler also limits
    ''' typing to digits.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        If ComboBox10.Text = "Other" Then
            TextBox18.Visible = True
            TextBox18.Text = "0"
            TextBox18.SelectAll()
        Else
            TextBox18.Text = "0"
            TextBox18.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Enter moves focus to TextBox1, and an apostrophe beeps and is dropped. Letters and every
    ''' other key reach TextBox19 unchanged.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        If e.KeyChar = Chr(13) Then
            TextBox1.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep() : e.KeyChar = ""
        End If
    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub
End Class
