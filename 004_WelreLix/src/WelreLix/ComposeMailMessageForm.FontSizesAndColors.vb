' Applies size, colour and bold, italic and underline styling to three rich-text header sections,
' numbered 1, 2 and 3 for txtHeaderA, txtHeaderB and txtHeaderC, and wires size buttons, colour
' buttons and a bold toggle to that work. Each size or colour handler first calls checkclicks with
' a group number and a value, then calls setFont. setFont reads per-section flag fields (intBold,
' intItalic, intUnderline) and records the section's size in intFontSizeA, B or C. Colour handlers
' pass that stored size back in, so a colour change keeps the last size. Other handlers toggle an
' attach button's colours, keep the timer list on an entry, hide or submit the decrypt box, run
' clipboard menu items on txtHeaderA and map a screen point to a character index.
Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' intItem picks the section (1 A, 2 B, 3 C); any other value changes nothing and returns True.
    ''' The size field is stored first, then eight fonts are built from the section's current font
    ''' name at intFontSize, one per mix of bold, italic and underline, and the flag fields pick
    ''' one. The result is False when the bold flag is 0, because that branch leaves through Exit
    ''' Function before setFont = True, and True otherwise. intFontSize must be positive, as the
    ''' Font constructor rejects zero and negative sizes.
    ''' </summary>
    Function setFont(ByVal intItem As Integer, ByVal intFontSize As Integer, ByVal strColor As String) As Boolean

        If intItem = 1 Then
            ' The size is recorded even when the bold flag is neither 0 nor 1; in that case no
            ' branch below runs and the box itself is not restyled.
            intFontSizeA = intFontSize
            ' All eight fonts take the face of txtHeaderA's control-level Font, not of the
            ' selected text, so a face set on part of the text is replaced by the control's face.
            Dim TextFontRegular As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Regular)
            Dim TextFontUnderline As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Underline)
            ' FontStyle values are bit flags, so Or joins them; Underline Or Bold gives one font
            ' that is both underlined and bold.
            Dim TextFontBoldUnderline As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold)
            Dim TextFontBoldItalicUnderline As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
            Dim TextFontItalic As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Italic)
            Dim TextFontItalicUnderline As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Italic)
            Dim TextFontBold As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Bold)
            Dim TextFontBoldItalic As New Font(txtHeaderA.Font.Name, intFontSize, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)

            ' Bold flag 0 takes the non-bold fonts; the italic and underline flags then choose
            ' among regular, italic, underline and italic-underline.
            If intBoldA = 0 Then


                ' With no selection the whole section is selected, so the change covers all of it
                ' and the text stays selected afterwards; otherwise the same start and length are
                ' selected again, so only the marked range is restyled.
                If txtHeaderA.SelectedText = "" Then
                    txtHeaderA.SelectAll()
                Else
                    txtHeaderA.Select(txtHeaderA.SelectionStart, txtHeaderA.SelectedText.Length)
                End If


                ' Only these seven exact names change the colour. Any other string, such as the
                ' "Color [Blue]" form that Color.ToString produces for the size buttons, matches
                ' no case, so the selection keeps its colour.
                Select Case strColor
                    Case "Blue"
                        txtHeaderA.SelectionColor = Color.Blue
                    Case "Green"
                        txtHeaderA.SelectionColor = Color.Green
                    Case "Yellow"
                        txtHeaderA.SelectionColor = Color.Yellow
                    Case "Brown"
                        txtHeaderA.SelectionColor = Color.Brown
                    Case "Red"
                        txtHeaderA.SelectionColor = Color.Red
                    Case "Orange"
                        txtHeaderA.SelectionColor = Color.Orange
                    Case "Black"
                        txtHeaderA.SelectionColor = Color.Black
                End Select
                ' Example: italic 1 and underline 0 gives TextFontItalic; italic 0 and underline 1
                ' gives TextFontUnderline; both 0 gives TextFontRegular.
                If intItalicA = 1 Then
                    If intUnderlineA = 1 Then
                        txtHeaderA.SelectionFont = TextFontItalicUnderline
                    Else
                        txtHeaderA.SelectionFont = TextFontItalic
                    End If
                Else
                    If intUnderlineA = 1 Then
                        txtHeaderA.SelectionFont = TextFontUnderline
                    Else
                        txtHeaderA.SelectionFont = TextFontRegular
                    End If
                End If

                ' Leaving here returns False, since setFont = True at the end is never reached,
                ' and it also keeps the bold-1 test below from running.
                Exit Function

            End If

            ' Bold flag 1 takes the bold fonts, with italic and underline choosing among bold,
            ' bold-italic, bold-underline and bold-italic-underline; this branch falls through to
            ' the end and returns True.
            If intBoldA = 1 Then


                If txtHeaderA.SelectedText = "" Then
                    txtHeaderA.SelectAll()
                Else
                    txtHeaderA.Select(txtHeaderA.SelectionStart, txtHeaderA.SelectedText.Length)
                End If


                Select Case strColor
                    Case "Blue"
                        txtHeaderA.SelectionColor = Color.Blue
                    Case "Green"
                        txtHeaderA.SelectionColor = Color.Green
                    Case "Yellow"
                        txtHeaderA.SelectionColor = Color.Yellow
                    Case "Brown"
                        txtHeaderA.SelectionColor = Color.Brown
                    Case "Red"
                        txtHeaderA.SelectionColor = Color.Red
                    Case "Orange"
                        txtHeaderA.SelectionColor = Color.Orange
                    Case "Black"
                        txtHeaderA.SelectionColor = Color.Black
                End Select
                ' Example: bold 1, italic 1 and underline 0 gives TextFontBoldItalic.
                If intItalicA = 1 Then
                    If intUnderlineA = 1 Then
                        txtHeaderA.SelectionFont = TextFontBoldItalicUnderline
                    Else
                        txtHeaderA.SelectionFont = TextFontBoldItalic
                    End If
                Else
                    If intUnderlineA = 1 Then
                        txtHeaderA.SelectionFont = TextFontBoldUnderline
                    Else
                        txtHeaderA.SelectionFont = TextFontBold
                    End If
                End If



            End If
        End If


        ' Section 2 repeats the section 1 steps on txtHeaderB, reading intBoldB, intItalicB and
        ' intUnderlineB and storing the size in intFontSizeB.
        If intItem = 2 Then
            intFontSizeB = intFontSize
            Dim TextFontRegular As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Regular)
            Dim TextFontUnderline As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Underline)
            Dim TextFontBoldUnderline As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold)
            Dim TextFontBoldItalicUnderline As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
            Dim TextFontItalic As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Italic)
            Dim TextFontItalicUnderline As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Italic)
            Dim TextFontBold As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Bold)
            Dim TextFontBoldItalic As New Font(txtHeaderB.Font.Name, intFontSize, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)

            If intBoldB = 0 Then


                If txtHeaderB.SelectedText = "" Then
                    txtHeaderB.SelectAll()
                Else
                    txtHeaderB.Select(txtHeaderB.SelectionStart, txtHeaderB.SelectedText.Length)
                End If


                Select Case strColor
                    Case "Blue"
                        txtHeaderB.SelectionColor = Color.Blue
                    Case "Green"
                        txtHeaderB.SelectionColor = Color.Green
                    Case "Yellow"
                        txtHeaderB.SelectionColor = Color.Yellow
                    Case "Brown"
                        txtHeaderB.SelectionColor = Color.Brown
                    Case "Red"
                        txtHeaderB.SelectionColor = Color.Red
                    Case "Orange"
                        txtHeaderB.SelectionColor = Color.Orange
                    Case "Black"
                        txtHeaderB.SelectionColor = Color.Black
                End Select
                If intItalicB = 1 Then
                    If intUnderlineB = 1 Then
                        txtHeaderB.SelectionFont = TextFontItalicUnderline
                    Else
                        txtHeaderB.SelectionFont = TextFontItalic
                    End If
                Else
                    If intUnderlineB = 1 Then
                        txtHeaderB.SelectionFont = TextFontUnderline
                    Else
                        txtHeaderB.SelectionFont = TextFontRegular
                    End If
                End If

                ' As in section 1, the non-bold path ends here and returns False.
                Exit Function

            End If

            ' A bold flag outside 0 and 1 skips both branches, leaving txtHeaderB unstyled while
            ' intFontSizeB still takes the new size.
            If intBoldB = 1 Then


                If txtHeaderB.SelectedText = "" Then
                    txtHeaderB.SelectAll()
                Else
                    txtHeaderB.Select(txtHeaderB.SelectionStart, txtHeaderB.SelectedText.Length)
                End If


                Select Case strColor
                    Case "Blue"
                        txtHeaderB.SelectionColor = Color.Blue
                    Case "Green"
                        txtHeaderB.SelectionColor = Color.Green
                    Case "Yellow"
                        txtHeaderB.SelectionColor = Color.Yellow
                    Case "Brown"
                        txtHeaderB.SelectionColor = Color.Brown
                    Case "Red"
                        txtHeaderB.SelectionColor = Color.Red
                    Case "Orange"
                        txtHeaderB.SelectionColor = Color.Orange
                    Case "Black"
                        txtHeaderB.SelectionColor = Color.Black
                End Select
                If intItalicB = 1 Then
                    If intUnderlineB = 1 Then
                        txtHeaderB.SelectionFont = TextFontBoldItalicUnderline
                    Else
                        txtHeaderB.SelectionFont = TextFontBoldItalic
                    End If
                Else
                    If intUnderlineB = 1 Then
                        txtHeaderB.SelectionFont = TextFontBoldUnderline
                    Else
                        txtHeaderB.SelectionFont = TextFontBold
                    End If
                End If

            End If
        End If

        ' Section 3 repeats the same steps on txtHeaderC with its C flags and intFontSizeC;
        ' btnboldc below is what flips intBoldC.
        If intItem = 3 Then
            intFontSizeC = intFontSize
            Dim TextFontRegular As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Regular)
            Dim TextFontUnderline As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Underline)
            Dim TextFontBoldUnderline As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold)
            Dim TextFontBoldItalicUnderline As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
            Dim TextFontItalic As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Italic)
            Dim TextFontItalicUnderline As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Italic)
            Dim TextFontBold As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Bold)
            Dim TextFontBoldItalic As New Font(txtHeaderC.Font.Name, intFontSize, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)

            ' The non-bold path for section 3 also ends in Exit Function and returns False.
            If intBoldC = 0 Then


                If txtHeaderC.SelectedText = "" Then
                    txtHeaderC.SelectAll()
                Else
                    txtHeaderC.Select(txtHeaderC.SelectionStart, txtHeaderC.SelectedText.Length)
                End If

                Select Case strColor
                    Case "Blue"
                        txtHeaderC.SelectionColor = Color.Blue
                    Case "Green"
                        txtHeaderC.SelectionColor = Color.Green
                    Case "Yellow"
                        txtHeaderC.SelectionColor = Color.Yellow
                    Case "Brown"
                        txtHeaderC.SelectionColor = Color.Brown
                    Case "Red"
                        txtHeaderC.SelectionColor = Color.Red
                    Case "Orange"
                        txtHeaderC.SelectionColor = Color.Orange
                    Case "Black"
                        txtHeaderC.SelectionColor = Color.Black
                End Select
                If intItalicC = 1 Then
                    If intUnderlineC = 1 Then
                        txtHeaderC.SelectionFont = TextFontItalicUnderline
                    Else
                        txtHeaderC.SelectionFont = TextFontItalic
                    End If
                Else
                    If intUnderlineC = 1 Then
                        txtHeaderC.SelectionFont = TextFontUnderline
                    Else
                        txtHeaderC.SelectionFont = TextFontRegular
                    End If
                End If

                Exit Function

            End If

            ' The bold-1 path for section 3 ends without Exit Function and reaches setFont = True.
            If intBoldC = 1 Then


                If txtHeaderC.SelectedText = "" Then
                    txtHeaderC.SelectAll()
                Else
                    txtHeaderC.Select(txtHeaderC.SelectionStart, txtHeaderC.SelectedText.Length)
                End If

                Select Case strColor
                    Case "Blue"
                        txtHeaderC.SelectionColor = Color.Blue
                    Case "Green"
                        txtHeaderC.SelectionColor = Color.Green
                    Case "Yellow"
                        txtHeaderC.SelectionColor = Color.Yellow
                    Case "Brown"
                        txtHeaderC.SelectionColor = Color.Brown
                    Case "Red"
                        txtHeaderC.SelectionColor = Color.Red
                    Case "Orange"
                        txtHeaderC.SelectionColor = Color.Orange
                    Case "Black"
                        txtHeaderC.SelectionColor = Color.Black
                End Select

                If intItalicC = 1 Then
                    If intUnderlineC = 1 Then
                        txtHeaderC.SelectionFont = TextFontBoldItalicUnderline
                    Else
                        txtHeaderC.SelectionFont = TextFontBoldItalic
                    End If
                Else
                    If intUnderlineC = 1 Then
                        txtHeaderC.SelectionFont = TextFontBoldUnderline
                    Else
                        txtHeaderC.SelectionFont = TextFontBold
                    End If
                End If

            End If
        End If
        ' Reached after a bold-1 branch, after a bold flag outside 0 and 1, or when intItem is not
        ' 1, 2 or 3.
        setFont = True
        Exit Function


    End Function

    ''' <summary>
    ''' Each size handler passes checkclicks the section number and size first, then restyles
    ''' section 1 at that size. The ForeColor.ToString text matches none of setFont's colour names,
    ''' so the selection keeps its colour.
    ''' </summary>
    Private Sub cbFont12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont12.Click
        checkclicks(1, 12)
        setFont(1, 12, txtHeaderA.ForeColor.ToString)

    End Sub

    ''' <summary>
    ''' Section 1 has handlers for sizes 9 through 16, all following the same
    ''' checkclicks-then-setFont order.
    ''' </summary>
    Private Sub cbFont9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont9.Click
        checkclicks(1, 9)
        setFont(1, 9, txtHeaderA.ForeColor.ToString)

    End Sub


    Private Sub cbFont10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont10.Click
        checkclicks(1, 10)
        setFont(1, 10, txtHeaderA.ForeColor.ToString)

    End Sub


    Private Sub cbFont11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont11.Click
        checkclicks(1, 11)
        setFont(1, 11, txtHeaderA.ForeColor.ToString)

    End Sub

    Private Sub cbFont13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont13.Click
        checkclicks(1, 13)
        setFont(1, 13, txtHeaderA.ForeColor.ToString)

    End Sub

    Private Sub cbFont14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont14.Click
        checkclicks(1, 14)
        setFont(1, 14, txtHeaderA.ForeColor.ToString)

    End Sub


    Private Sub cbFont15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont15.Click
        checkclicks(1, 15)
        setFont(1, 15, txtHeaderA.ForeColor.ToString)

    End Sub

    Private Sub cbFont16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont16.Click
        checkclicks(1, 16)
        setFont(1, 16, txtHeaderA.ForeColor.ToString)

    End Sub
    ''' <summary>
    ''' Section 2 handlers cover sizes 8 through 16. Each names section 2 for checkclicks and
    ''' restyles txtHeaderB with its ForeColor text, leaving its colour unchanged.
    ''' </summary>
    Private Sub cbFont82_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont82.Click
        checkclicks(2, 8)
        setFont(2, 8, txtHeaderB.ForeColor.ToString)

    End Sub

    Private Sub cbFOnt92_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFOnt92.Click
        checkclicks(2, 9)
        setFont(2, 9, txtHeaderB.ForeColor.ToString)

    End Sub

    Private Sub cbFont102_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont102.Click
        checkclicks(2, 10)
        setFont(2, 10, txtHeaderB.ForeColor.ToString)

    End Sub


    Private Sub cbFOnt112_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFOnt112.Click
        checkclicks(2, 11)
        setFont(2, 11, txtHeaderB.ForeColor.ToString)

    End Sub


    Private Sub cbFOnt122_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFOnt122.Click
        checkclicks(2, 12)
        setFont(2, 12, txtHeaderB.ForeColor.ToString)

    End Sub

    Private Sub cbFont132_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont132.Click
        checkclicks(2, 13)
        setFont(2, 13, txtHeaderB.ForeColor.ToString)

    End Sub

    Private Sub cbFont142_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont142.Click
        checkclicks(2, 14)
        setFont(2, 14, txtHeaderB.ForeColor.ToString)

    End Sub


    Private Sub cbFont152_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont152.Click
        checkclicks(2, 15)
        setFont(2, 15, txtHeaderB.ForeColor.ToString)

    End Sub

    Private Sub cbFont162_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont162.Click
        checkclicks(2, 16)
        setFont(2, 16, txtHeaderB.ForeColor.ToString)

    End Sub
    ''' <summary>
    ''' Section 3 handlers cover sizes 8 through 16 on txtHeaderC. Visual Basic names are
    ''' case-insensitive, so the cbFOnt method names and the cbFont controls they handle match.
    ''' </summary>
    Private Sub cbFont83_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont83.Click
        checkclicks(3, 8)
        setFont(3, 8, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFOnt93_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont93.Click
        checkclicks(3, 9)
        setFont(3, 9, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFont103_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont103.Click
        checkclicks(3, 10)
        setFont(3, 10, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFOnt113_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont113.Click
        checkclicks(3, 11)
        setFont(3, 11, txtHeaderC.ForeColor.ToString)

    End Sub


    Private Sub cbFOnt123_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont123.Click
        checkclicks(3, 12)
        setFont(3, 12, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFont133_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont133.Click
        checkclicks(3, 13)
        setFont(3, 13, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFont143_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont143.Click
        checkclicks(3, 14)
        setFont(3, 14, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFont153_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont153.Click
        checkclicks(3, 15)
        setFont(3, 15, txtHeaderC.ForeColor.ToString)

    End Sub

    Private Sub cbFont163_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFont163.Click
        checkclicks(3, 16)
        setFont(3, 16, txtHeaderC.ForeColor.ToString)

    End Sub

    ''' <summary>
    ''' Colour handlers pass checkclicks a group number of 4, 5 or 6 for sections 1, 2 and 3, plus a
    ''' colour code: 1 Blue, 2 Yellow, 3 Green, 4 Brown, 5 Red, 6 Orange, 7 Black. The stored
    ''' intFontSizeB is passed back, so the size stays what the last size button set.
    ''' </summary>
    Private Sub btnBlue2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlue2.Click
        checkclicks(5, 1)
        setFont(2, intFontSizeB, "Blue")

    End Sub

    Private Sub btnGreen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreen2.Click
        checkclicks(5, 3)
        setFont(2, intFontSizeB, "Green")

    End Sub

    Private Sub btnYellow2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYellow2.Click
        checkclicks(5, 2)
        setFont(2, intFontSizeB, "Yellow")

    End Sub

    Private Sub btnBrown2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrown2.Click
        checkclicks(5, 4)
        setFont(2, intFontSizeB, "Brown")

    End Sub

    Private Sub btnRed2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRed2.Click
        checkclicks(5, 5)
        setFont(2, intFontSizeB, "Red")

    End Sub

    Private Sub btnOrange2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrange2.Click
        checkclicks(5, 6)
        setFont(2, intFontSizeB, "Orange")

    End Sub

    Private Sub btnBlack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlack2.Click
        checkclicks(5, 7)
        setFont(2, intFontSizeB, "Black")

    End Sub
    ''' <summary>
    ''' Section 3 uses group 6 with the same colour codes and reuses intFontSizeC, so only the
    ''' colour changes.
    ''' </summary>
    Private Sub btnGreen3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreen3.Click
        checkclicks(6, 3)
        setFont(3, intFontSizeC, "Green")

    End Sub

    Private Sub btnYellow3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYellow3.Click
        checkclicks(6, 2)
        setFont(3, intFontSizeC, "Yellow")

    End Sub

    Private Sub btnBrown3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrown3.Click
        checkclicks(6, 4)
        setFont(3, intFontSizeC, "Brown")

    End Sub

    Private Sub btnRed3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnred3.Click
        checkclicks(6, 5)
        setFont(3, intFontSizeC, "Red")

    End Sub

    Private Sub btnOrange3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrange3.Click
        checkclicks(6, 6)
        setFont(3, intFontSizeC, "Orange")

    End Sub

    Private Sub btnBlack3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlack3.Click
        checkclicks(6, 7)
        setFont(3, intFontSizeC, "Black")

    End Sub
    Private Sub btnBlue3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlue3.Click
        checkclicks(6, 1)
        setFont(3, intFontSizeC, "Blue")

    End Sub
    ''' <summary>
    ''' Section 1 uses group 4 with the same colour codes and reuses intFontSizeA.
    ''' </summary>
    Private Sub btnGreen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGreen1.Click
        checkclicks(4, 3)
        setFont(1, intFontSizeA, "Green")

    End Sub

    Private Sub btnYellow1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYellow1.Click
        checkclicks(4, 2)
        setFont(1, intFontSizeA, "Yellow")

    End Sub

    Private Sub btnBrown1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrown1.Click
        checkclicks(4, 4)
        setFont(1, intFontSizeA, "Brown")

    End Sub

    Private Sub btnRed1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRed1.Click
        checkclicks(4, 5)
        setFont(1, intFontSizeA, "Red")

    End Sub

    Private Sub btnOrange1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrange1.Click
        checkclicks(4, 6)
        setFont(1, intFontSizeA, "Orange")

    End Sub

    Private Sub btnBlack1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlack1.Click
        checkclicks(4, 7)
        setFont(1, intFontSizeA, "Black")

    End Sub
    Private Sub btnBlue1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlue1.Click
        checkclicks(4, 1)
        setFont(1, intFontSizeA, "Blue")

    End Sub
    ''' <summary>
    ''' Checked gives the attach button black and red start and end colours, and unchecked gives
    ''' magenta and blue, so its look follows the check box state.
    ''' </summary>
    Private Sub cbAttach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAttach.CheckedChanged
        If cbAttach.Checked = True Then
            btnAttach.EndColor = Color.Red
            btnAttach.StartColor = Color.Black
        Else
            btnAttach.StartColor = Color.Magenta
            btnAttach.EndColor = Color.Blue
        End If

    End Sub
    ''' <summary>
    ''' Marking every key press handled stops typed characters from reaching the box, so a timer
    ''' value can only be picked from the list.
    ''' </summary>
    Private Sub cbTimer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTimer.KeyPress
        e.Handled = True

    End Sub

    ''' <summary>
    ''' On leaving with nothing picked, the first entry is forced, so focus never moves on with the
    ''' list unselected.
    ''' </summary>
    Private Sub cbTimer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTimer.Leave
        If cbTimer.SelectedIndex < 0 Then
            cbTimer.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Setting SelectedIndex here raises this event once more, but the index is then 0 and the test
    ''' fails, so there is no loop. Example: a cleared selection (-1) becomes entry 0.
    ''' </summary>
    Private Sub cbTimer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTimer.SelectedIndexChanged
        If cbTimer.SelectedIndex < 0 Then
            cbTimer.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' An empty or all-space decrypt box, once left, unchecks cb128, hides the label and the box,
    ''' and moves focus to btn128. Any other text is trimmed of outer spaces and handed to Unlock.
    ''' </summary>
    Private Sub txtDecrypt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDecrypt.Leave

        If Trim(txtDecrypt.Text) = "" Then
            cb128.Checked = False
            lblDecrypt.Visible = False
            txtDecrypt.Visible = False
            btn128.Focus()
        Else
            Unlock(Trim(txtDecrypt.Text))
        End If

    End Sub
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        ' With nothing selected there is nothing to copy: the clipboard takes no empty text.
        If txtHeaderA.SelectedText = "" Then Exit Sub
        ' The clipboard is cleared and then given only txtHeaderA's selected text; the other
        ' sections are never read by this menu item.
        Clipboard.Clear()
        Clipboard.SetText(txtHeaderA.SelectedText)


    End Sub

    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        ' The text reaches the clipboard before it is removed, so if SetText throws, txtHeaderA is
        ' left unchanged.
        If txtHeaderA.SelectedText = "" Then Exit Sub
        Clipboard.Clear()
        Clipboard.SetText(txtHeaderA.SelectedText)
        ' Only the selection is replaced, so the rest of the section keeps its colours and fonts.
        txtHeaderA.SelectedText = ""
    End Sub

    ''' <summary>
    ''' Paste works on txtHeaderA only. When the clipboard holds no text, GetText returns an empty
    ''' string, so the paste simply removes any selected text.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Dim pos As Point

        Dim strNew As String
        strNew = txtHeaderA.Text

        pos = New Point()
        ' The clipboard's text goes in at the caret, in place of any selection; the rest keeps its style.
        txtHeaderA.SelectedText = Clipboard.GetText()
    End Sub

    ''' <summary>
    ''' Delete removes the selection from txtHeaderA, as Cut does, leaving the clipboard alone.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        txtHeaderA.SelectedText = ""
    End Sub
    ''' <summary>
    ''' Turns a point into a character index in txt. X and Y are screen coordinates, converted to
    ''' client coordinates, then packed for EM_CHARFROMPOS with Y in the high 16 bits and X in the
    ''' low 16 bits. Example: client point (30, 5) packs to 5 * 65536 + 30 = 327710.
    ''' </summary>
    Public Function TextBoxCursorPos(ByVal txt As TextBox, ByVal X As Single, ByVal Y As Single) As Long
        Dim pt As New Point(CInt(X), CInt(Y))
        pt = txt.PointToClient(pt)
        ' Both client coordinates must lie between 0 and 65535 for this packing to hold; a
        ' negative X would borrow from the Y half.
        Dim pos As Long = SendMessageLong(txt.Handle, EM_CHARFROMPOS, 0, (pt.Y * 65536) + pt.X)
        ' The reply carries the character index in its low word, so masking with 65535 keeps only
        ' that; indexes above 65535 wrap.
        TextBoxCursorPos = pos And 65535

    End Function
    ''' <summary>
    ''' Flips intBoldC between 1 and 0 and restyles section 3 at its stored size; the ForeColor text
    ''' passed in leaves the colour unchanged. Any other flag value is left alone and nothing is
    ''' restyled.
    ''' </summary>
    Private Sub btnboldc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnboldc.Click

        If intBoldC = 1 Then
            intBoldC = 0
            setFont(3, intFontSizeC, txtHeaderC.ForeColor.ToString)
        Else
            If intBoldC = 0 Then
                intBoldC = 1
                setFont(3, intFontSizeC, txtHeaderC.ForeColor.ToString)
            Else

            End If

        End If


    End Sub


End Class
End Namespace
