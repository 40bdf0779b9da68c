' Filters keystrokes and formats text boxes when focus leaves them, and prints one page of text;
' the Subscribe methods at the end attach all of this at run time. The KeyPress handlers check
' each typed character and set e.Handled to drop it. The Leave handlers check or rewrite the whole
' text when focus moves away. The handlers read sender late-bound, so they expect a control that
' has Text, Focus and SelectAll. PrintDoc and PrintDoPrintPage share the two fields, which
' PrintDoc must fill before the print starts.
Namespace WelreLix
Public Class HandleEvents

    ''' <summary>
    ''' PrintDoc sets this font and text, and the PrintPage handler reads them, so they hold
    ''' whatever the last PrintDoc call stored.
    ''' </summary>
    Dim PrintFont As Font
    Dim VariableToPrint As String

    ''' <summary>
    ''' Enter becomes a Tab so focus moves to the next control, and an apostrophe is dropped; every
    ''' other key passes unchanged.
    ''' </summary>
    Sub standardKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 13 ' Enter
                SendKeys.Send(vbTab)
            Case 39 ' '
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The empty cases let backspace and the digits through; anything else, including minus and the
    ''' decimal point, is swallowed.
    ''' </summary>
    Sub intOnlyKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 8
            Case 13 ' Enter
                SendKeys.Send(vbTab)
            Case 48 To 57 '0 - 9
            Case Else : e.Handled = True 'All other keypresses
        End Select
    End Sub

    Sub decOnlyKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The text is read late-bound; if that read fails, Resume Next leaves j at 0 and the key
        ' is still filtered below.
        On Error Resume Next

        Dim i As Integer
        Dim j As Integer
        ' j counts the decimal points already in the box, so the 46 case refuses a second point.
        For i = 0 To sender.text.Length - 1
            If sender.text.substring(i, 1) = "." Then
                j = j + 1
            End If
        Next

        Select Case Asc(e.KeyChar)
            Case 8
            Case 13 ' Enter
                SendKeys.Send(vbTab)
            Case 46 ' .
                If j >= 1 Then
                    e.Handled = True
                End If
            Case 48 To 57 '0 - 9
            Case Else : e.Handled = True 'All other keypresses
        End Select
    End Sub

    ''' <summary>
    ''' Accepts an empty box, or a 12-character entry with dashes at index 3 and 7, or exactly 10
    ''' characters that get the dashes added. Anything else shows the message, returns focus and
    ''' selects the text for retyping.
    ''' </summary>
    Sub PhoneFormat(ByVal sender As Object, ByVal e As System.EventArgs)
        If Trim(sender.text) = "" Then
        ElseIf Trim(sender.text).Length = 12 Then
            If sender.text.substring(3, 1) = "-" Then
                If Not sender.text.substring(7, 1) = "-" Then
                    MessageBox.Show("Invalid Phone Number.  Please make sure your entry includes Area Code.", "TransAll Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    sender.focus()
                    sender.selectall()
                End If
            Else
                MessageBox.Show("Invalid Phone Number.  Please make sure your entry includes Area Code.", "TransAll Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                sender.focus()
                sender.selectall()
            End If
        Else
            If Not Trim(sender.text).Length = 10 Then
                MessageBox.Show("Invalid Phone Number.  Please make sure your entry includes Area Code.", "TransAll Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                sender.focus()
                sender.selectall()
            Else
                ' The second insert counts the dash just added, so 1234567890 becomes 123-4567890
                ' and then 123-456-7890, the same 12-character shape the branch above accepts.
                sender.text = sender.text.insert(3, "-")
                sender.text = sender.text.insert(7, "-")
            End If
        End If
    End Sub

    Sub dateOnlyKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 8
            Case 13 ' Enter
                SendKeys.Send(vbTab)
            ' 46 to 57 covers the period, the slash and the digits, which are the separators
            ' dateFormat understands.
            Case 46 To 57
            Case Else : e.Handled = True 'All other keypresses
        End Select
    End Sub


    Sub dateFormat(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any failure jumps to the handler below, which picks its message from Err.Number.
        On Error GoTo errorhandler

        If Trim(sender.text) = "" Then
            Exit Sub
        End If

        Dim mystring As String
        mystring = sender.Text
        Dim mydate As Date
        ' On text shorter than four characters, Chars(3) fails and lands in the handler's Case 8,
        ' 9 branch, which clears the box.
        Select Case mystring.Chars(3)
            Case "/"
            Case Else
                'This checks the format of a date entered with periods and adds the slashes.
                If Not mystring.Chars(2) = "/" Then
                    If mystring.Chars(2) = "." Then

                    ElseIf mystring.Chars(3) = "." Then
                        ' Slashes go in only when index 3 holds a period and index 2 holds neither
                        ' a slash nor a period; the second Insert index counts the slash already
                        ' added at 2.
                        mystring = mystring.Insert(2, "/").Insert(5, "/")
                    End If


                End If
        End Select


        mydate = CDate(mystring)
        ' The box is rewritten in the current culture's short date form, whichever accepted
        ' separators were typed.
        sender.Text = mydate.ToShortDateString
        Exit Sub

errorhandler:
        Select Case Err.Number

            ' Both Invalid Date branches clear the box and return focus, so the user has to enter
            ' the date again. CDate raises 13 for text it cannot read as a date.
            Case 5, 13
                MsgBox("Invalid Date!!! Please Re-Enter!!!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "TransAll Error Message")
                sender.Focus()
                sender.Text = ""

            Case 8, 9
                MsgBox("Invalid Date!!! Please Re-Enter", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "TransAll Error Message")
                sender.Focus()
                sender.Text = ""
                Exit Sub
            Case Else
                ' Other errors show the number and description but leave the text and focus as
                ' they are.
                MsgBox(CStr(Err.Number) + " " + Err.Description)

        End Select
    End Sub


    Public Sub PrintDoc(ByVal sender As Object, ByVal e As System.EventArgs)
        'store  the stuff into the print function
        Dim MyPrintDocument As New System.Drawing.Printing.PrintDocument
        ' The printed text is whatever sender.ToString returns, so for a Button it is that
        ' control's string form.
        VariableToPrint = sender.ToString
        PrintFont = New Font("Courier", 12)
        ' Each call adds the handler to a new document, so it runs once for that job; HasMorePages
        ' is never set, so the job ends after one page.
        AddHandler MyPrintDocument.PrintPage, AddressOf PrintDoPrintPage
        MyPrintDocument.Print()
    End Sub

    Private Sub PrintDoPrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim rowsPerPage As Single = 0
        Dim Ypos As Single = 0
        Dim leftMargin As Single = 10
        Dim topMargin As Single = 10
        Dim tempstr As String = Nothing
        rowsPerPage = ev.MarginBounds.Height / PrintFont.GetHeight(ev.Graphics)
        Ypos = topMargin
        tempstr = VariableToPrint
        ' The text is drawn once at a fixed offset of 10,10, not inside MarginBounds, and any text
        ' beyond the page is not carried to another page.
        ev.Graphics.DrawString(tempstr, PrintFont, Brushes.Black, leftMargin, Ypos, New StringFormat)
    End Sub

    'Summary:  These subs attach the handlers above to the events of a control.
    'Inputs:  Object (the Textbox or Button being affected)
    'Returns: Nothing
    'Called By: This will be called by the form level object.

    Public Sub SubscribeInt(ByVal obj As System.Windows.Forms.TextBox)
        AddHandler obj.KeyPress, AddressOf intOnlyKeyPress

    End Sub

    Public Sub SubscribeDec(ByVal obj As System.Windows.Forms.TextBox)
        AddHandler obj.KeyPress, AddressOf decOnlyKeyPress

    End Sub

    Public Sub SubscribeStandard(ByVal obj As System.Windows.Forms.TextBox)
        AddHandler obj.KeyPress, AddressOf standardKeyPress

    End Sub

    Public Sub SubscribePhone(ByVal obj As System.Windows.Forms.TextBox)
        AddHandler obj.Leave, AddressOf PhoneFormat

    End Sub


    ''' <summary>
    ''' KeyPress subscriptions filter while typing and Leave subscriptions act when focus leaves, so
    ''' one date box can take both SubscribeDate and SubscribeDateFormat.
    ''' </summary>
    Public Sub SubscribeDate(ByVal obj As System.Windows.Forms.TextBox)
        AddHandler obj.KeyPress, AddressOf dateOnlyKeyPress

    End Sub

    Public Sub SubscribeDateFormat(ByVal obj As System.Windows.Forms.TextBox)
        AddHandler obj.Leave, AddressOf dateFormat

    End Sub

    Public Sub SubscribePrintDoc(ByVal obj As System.Windows.Forms.Button)
        AddHandler obj.Click, AddressOf PrintDoc
    End Sub
End Class
End Namespace
