' Validates e-mail address text, polls a mail web service to refresh the new-mail count, the total
' count and a five-level risk label, and handles the compose form's recipient list and text
' styling. The style buttons flip 0/1 flags for three header text boxes, A, B and C. After each
' flip they call setFont with the header number 1, 2 or 3, that header's size field and its
' current fore color. checkclicks keeps one item checked within a group: groups 1 to 3 hold the
' size items 8 to 16 for each header, and groups 4 to 6 hold seven color buttons each. The
' double-click handler moves a recipient from lstSendTo back into cbUsers, matching entries of the
' form-level alKeepID list by their first ten characters. getstatus reads and writes the form
' fields strUser, strAcct and intKeepNew, and Timer1_Tick only runs it.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Windows.Forms.Form
Imports System.net
Imports System.Math
Imports System.Object
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.SystemIcons
Imports OvalButton


Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

#Region "Class Functions"

    Public Function ChkValidEmail(ByVal Value As String, _
              Optional ByVal MaxLength As Integer = 255, _
              Optional ByVal IsRequired As Boolean = True) As Boolean


        ' fix to test empty string
        If Value Is Nothing OrElse Value.Length = 0 Then
            ' Nothing and the empty string are handled together, so an optional blank field passes
            ' (IsRequired False gives True) while a required one fails; none of the checks below
            ' ever sees an empty value.
            Return Not IsRequired
        End If

        ' test the length of the email address vs. max allowed
        If Value.Length > MaxLength Then
            ' The limit applies to the whole address; with the default of 255, a 256-character
            ' value is rejected before the pattern test runs.
            Return False
        End If

        ' check for caracter not accepted in an email address
        If Not System.Text.RegularExpressions.Regex.IsMatch(Value, _
                                      "^[-A-Za-z0-9_@.]+$") Then
            Return False
        End If

        ' test for obvious position of the @ and .
        Dim idxAlfa As Integer = Value.IndexOf("@"c)
        If idxAlfa <= 0 Or idxAlfa >= Value.Length - 3 Then
            Return False
        End If
        If Value.IndexOf("@"c, idxAlfa + 1) >= 0 Then
            Return False
        End If
        ' LastIndexOf picks the final dot, so dots before the @ do not count. That dot must exist
        ' and sit at least two places after the @, leaving at least one character between them:
        ' a@.cd has the @ at 1 and the dot at 2, and 2 <= 2 rejects it.
        Dim idxDot As Integer = Value.LastIndexOf("."c)
        If idxDot < 0 Or idxDot <= idxAlfa + 1 Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Calls the mail web service four times, one after another, and refreshes the alert and count
    ''' labels. Each call blocks until the service answers. The function has no Return statement, so
    ''' callers always get 0.
    ''' </summary>
    Public Function getstatus() As Integer

        ' A new service proxy is built on each call, so nothing from an earlier poll is kept in
        ' it; every request below passes the same key string as its first argument.
        Dim wsDORLAZA As New wsEmail.DORLAZAWebService
        Dim WSTest As String

        Dim strTerror As String
        Dim strTerrorT As String
        Dim iBoxCount As Integer
        Dim iNewMailCount As Integer

        ' get the icount for mail box info
        WSTest = wsDORLAZA.GetVersion("SERVICE_KEY_PLACEHOLDER")


        ' The lowered name is written back into the form's strUser field, so it stays lower case
        ' for every later use of that field, not only for the two count requests here.
        strUser = strUser.ToLower
        ' The last argument selects which count comes back. The value for 0 is kept as the
        ' new-mail count and shown in lblInbox; the value for 1, requested further down, is shown
        ' in lblTotal.
        iNewMailCount = wsDORLAZA.RetrieveMailBoxCounts("SERVICE_KEY_PLACEHOLDER", strAcct, strUser, 0)
        ' intKeepNew keeps this count on the form after the method returns, so other members can
        ' read the latest new-mail figure without another service call.
        intKeepNew = iNewMailCount


        ' A count of zero or less leaves the form's opacity and the player untouched. Any positive
        ' count shows the form and plays the sound, and this happens again on every poll that
        ' returns a positive count.
        If iNewMailCount > 0 Then
            ' Opacity is a fraction from 0 to 1, so setting it to 100 brings the form to full
            ' opacity.
            Me.Opacity = 100
            ' The sound file is looked up in the Sounds folder beside the running executable, and
            ' the URL is set again before each play.
            Player1.URL = System.Windows.Forms.Application.StartupPath & "\Sounds\NewMail.wmv"
            Player1.Ctlcontrols.play()
        End If
        ' The risk text is trimmed and lowered before the comparisons, so " High " and "HIGH" both
        ' take the high branch. A value matching none of the five words leaves lblTerror with the
        ' color and text that an earlier poll gave it.
        strTerror = wsDORLAZA.RetrieveTerrorAlert("SERVICE_KEY_PLACEHOLDER")
        strTerrorT = Trim(strTerror.ToLower)
        ' The five levels map to five colors, from green for low through blue, yellow and orange
        ' to red for severe, and each level gets its own label text.
        If strTerrorT = "low" Then
            Me.lblTerror.BackColor = Color.Green
            Me.lblTerror.Text = "LOW RISK"
        ElseIf strTerrorT = "guarded" Then
            Me.lblTerror.BackColor = Color.Blue
            Me.lblTerror.Text = "GENERAL RISK"
        ElseIf strTerrorT = "elevated" Then
            Me.lblTerror.BackColor = Color.Yellow
            Me.lblTerror.Text = "SIGNIFICANT RISK"
        ElseIf strTerrorT = "high" Then
            Me.lblTerror.BackColor = Color.Orange
            Me.lblTerror.Text = "HIGH RISK"
        ElseIf strTerrorT = "severe" Then
            Me.lblTerror.BackColor = Color.Red
            Me.lblTerror.Text = "SEVERE RISK"
        End If

        ' The counts are asked for by account and by the lowered user name, so the service has to
        ' accept the lower-case form.
        iBoxCount = wsDORLAZA.RetrieveMailBoxCounts("SERVICE_KEY_PLACEHOLDER", strAcct, strUser, 1)
        ' Option Strict Off lets the Integer counts be assigned to Text directly; each is
        ' converted to its decimal string form.
        lblInbox.Text = iNewMailCount
        lblTotal.Text = iBoxCount

    End Function

#End Region

    Private Sub tvFolders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect

    End Sub

    Private Sub lstSendTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSendTo.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Double-clicking a recipient moves it out of lstSendTo and back into cbUsers. Its full entry
    ''' is found in alKeepID by comparing the first ten characters of each string with those of the
    ''' selected item.
    ''' </summary>
    Private Sub lstSendTo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSendTo.DoubleClick

        ' With no selection, SelectedIndex is -1, so the handler returns before any list is
        ' touched.
        If lstSendTo.SelectedIndex < 0 Then
            Exit Sub
        End If
        If lstSendTo.SelectedIndex > lstSendTo.Items.Count - 1 Then
            Exit Sub
        End If

        ' myList collects the alKeepID positions that matched, so they are removed after the scan
        ' rather than while the loop is still indexing alKeepID.
        Dim myList As New ArrayList
        Dim idx As Integer
        Dim rm As Integer
        ' This local hides the form's strUser field inside this handler, so the assignment below
        ' never changes the name that getstatus sends to the service.
        Dim strUser As String

        For idx = 0 To alKeepID.Count - 1
            Try
                ' Substring(0, 10) throws for an item shorter than ten characters; the empty Catch
                ' lets the loop carry on.
                strUser = lstSendTo.Items(lstSendTo.SelectedIndex).ToString.Substring(0, 10)
            Catch ex As Exception
            End Try

            Try
                ' Both sides are cut to ten characters and compared case-sensitively with
                ' String.Compare. An entry or item shorter than ten characters throws, and the
                ' bare Catch skips that entry, so such entries never match.
                If String.Compare(alKeepID(idx).ToString.Substring(0, 10), _
                        lstSendTo.Items(lstSendTo.SelectedIndex).ToString.Substring(0, 10)) = 0 Then
                    ' On a match, the full alKeepID text goes into cbUsers and its position is
                    ' noted. The selected list item is then removed, which changes the list that
                    ' later passes read through SelectedIndex.
                    cbUsers.Items.Add(alKeepID(idx).ToString)
                    myList.Add(idx)
                    lstSendTo.Items.RemoveAt(lstSendTo.SelectedIndex)
                End If
            Catch
            End Try
        Next

        rm = 1
        ' Visual Basic evaluates the For bounds once, so this loop runs as many times as myList
        ' had entries at the start, even though each pass shortens myList; reads past its new end
        ' throw and are absorbed by the Catch.
        For idx = 0 To myList.Count - 1
            Try
                ' Trace with one match: myList holds [4]. The pass removes alKeepID(4) and empties
                ' myList, then reading myList.Item(0) throws and the Catch ends the pass, leaving
                ' alKeepID one entry shorter.
                alKeepID.RemoveAt(myList.Item(idx))
                myList.RemoveAt(idx)

                rm = myList.Item(idx)
                rm = rm + 1
                myList.Item(idx) = rm
                rm = 0
            Catch ex As Exception
            End Try


        Next

    End Sub

    Private Sub PanelMessage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelMessage.Paint

    End Sub

    ''' <summary>
    ''' Each tick runs a full getstatus poll, with all of its blocking service calls, inside the
    ''' handler. With no Handles clause, this handler runs only once it is attached to the timer's
    ''' Tick event with AddHandler.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getstatus()
    End Sub

    ''' <summary>
    ''' Underline toggle for header B (setFont header 2). The 0/1 flag is flipped first, then
    ''' setFont gets header B's stored size and its current fore color as Color.ToString text. A
    ''' flag holding any value other than 0 or 1 is left as it is, and setFont is not called.
    ''' </summary>
    Private Sub btnUnderLineB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnderLineB.Click

        If intUnderlineB = 1 Then
            intUnderlineB = 0
            setFont(2, intFontSizeB, txtHeaderB.ForeColor.ToString)

        ElseIf intUnderlineB = 0 Then
            intUnderlineB = 1
            setFont(2, intFontSizeB, txtHeaderB.ForeColor.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Italic toggle for header B, following the same pattern: intItalicB flips between 0 and 1,
    ''' then the style is reapplied with header number 2.
    ''' </summary>
    Private Sub btnItalicB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItalicB.Click

        If intItalicB = 1 Then
            intItalicB = 0
            setFont(2, intFontSizeB, txtHeaderB.ForeColor.ToString)

        ElseIf intItalicB = 0 Then
            intItalicB = 1
            setFont(2, intFontSizeB, txtHeaderB.ForeColor.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Bold toggle for header B; both branches make the same setFont call, so only the stored flag
    ''' value differs between them.
    ''' </summary>
    Private Sub btnBoldB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoldB.Click

        If intBoldB = 1 Then
            intBoldB = 0
            setFont(2, intFontSizeB, txtHeaderB.ForeColor.ToString)

        ElseIf intBoldB = 0 Then
            intBoldB = 1
            setFont(2, intFontSizeB, txtHeaderB.ForeColor.ToString)

        End If

    End Sub


    ''' <summary>
    ''' The A header's buttons pass 1 to setFont along with intFontSizeA and txtHeaderA's color;
    ''' this one flips intUnderlineA.
    ''' </summary>
    Private Sub btnUnderLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnderLine.Click
        If intUnderlineA = 1 Then
            intUnderlineA = 0
            setFont(1, intFontSizeA, txtHeaderA.ForeColor.ToString)

        ElseIf intUnderlineA = 0 Then
            intUnderlineA = 1
            setFont(1, intFontSizeA, txtHeaderA.ForeColor.ToString)

        End If
    End Sub

    ''' <summary>
    ''' Italic toggle for header A through intItalicA; the field already holds the new state when
    ''' setFont runs.
    ''' </summary>
    Private Sub tsItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItalic.Click
        If intItalicA = 1 Then
            intItalicA = 0
            setFont(1, intFontSizeA, txtHeaderA.ForeColor.ToString)

        ElseIf intItalicA = 0 Then
            intItalicA = 1
            setFont(1, intFontSizeA, txtHeaderA.ForeColor.ToString)

        End If
    End Sub

    ''' <summary>
    ''' Bold toggle for header A through intBoldA, reapplied as header 1 with the same size and
    ''' color arguments as the other A buttons.
    ''' </summary>
    Private Sub btnBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBold.Click
        If intBoldA = 1 Then
            intBoldA = 0
            setFont(1, intFontSizeA, txtHeaderA.ForeColor.ToString)

        ElseIf intBoldA = 0 Then
            intBoldA = 1
            setFont(1, intFontSizeA, txtHeaderA.ForeColor.ToString)

        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub


    ''' <summary>
    ''' Header C buttons use header number 3, intFontSizeC and txtHeaderC's color; this one flips
    ''' intItalicC.
    ''' </summary>
    Private Sub btnItalicC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItalicC.Click
        If intItalicC = 1 Then
            intItalicC = 0
            setFont(3, intFontSizeC, txtHeaderC.ForeColor.ToString)

        ElseIf intItalicC = 0 Then
            intItalicC = 1
            setFont(3, intFontSizeC, txtHeaderC.ForeColor.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Underline toggle for header C through intUnderlineC, following the same 0/1 rule as the
    ''' other style buttons.
    ''' </summary>
    Private Sub btnUnderLineC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnderLineC.Click

        If intUnderlineC = 1 Then
            intUnderlineC = 0
            setFont(3, intFontSizeC, txtHeaderC.ForeColor.ToString)

        ElseIf intUnderlineC = 0 Then
            intUnderlineC = 1
            setFont(3, intFontSizeC, txtHeaderC.ForeColor.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Picking size 8 for header A first makes cbFont8 the only checked size item of group 1, then
    ''' applies size 8 directly. The literal 8 is passed instead of intFontSizeA, and this handler
    ''' itself does not assign intFontSizeA.
    ''' </summary>
    Private Sub cbFont8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFont8.Click
        checkclicks(1, 8)
        setFont(1, 8, txtHeaderA.ForeColor.ToString)

    End Sub

    ''' <summary>
    ''' Leaves exactly one item checked within a group by setting every item of that group
    ''' explicitly. intHeader picks the group: 1 to 3 are the size items for headers A, B and C,
    ''' with intIndex 8 to 16 as the point size. Groups 4 to 6 are the color buttons whose names end
    ''' in 1, 2 and 3, with intIndex 1 to 7. Any other group or index falls through every Select and
    ''' changes nothing. There is no Return, so the Boolean result is always False.
    ''' </summary>
    Public Function checkclicks(ByVal intHeader As Integer, ByVal intIndex As Integer) As Boolean
        Select Case intHeader
            Case 1
                ' Group 1 uses the unsuffixed cbFont8 to cbFont16 items; for example, intIndex 12
                ' checks cbFont12 and clears the other eight.
                Select Case intIndex
                    Case 8
                        cbFont8.Checked = True
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 9
                        cbFont8.Checked = False
                        cbFont9.Checked = True
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 10
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = True
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 11
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = True
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 12
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = True
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 13
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = True
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 14
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = True
                        cbFont15.Checked = False
                        cbFont16.Checked = False
                    Case 15
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = True
                        cbFont16.Checked = False
                    Case 16
                        cbFont8.Checked = False
                        cbFont9.Checked = False
                        cbFont10.Checked = False
                        cbFont11.Checked = False
                        cbFont12.Checked = False
                        cbFont13.Checked = False
                        cbFont14.Checked = False
                        cbFont15.Checked = False
                        cbFont16.Checked = True
                End Select
            Case 2
                ' Group 2 uses the items whose names end in 2, from cbFont82 for size 8 to
                ' cbFont162 for size 16. Three of them are spelled with a capital O: cbFOnt92,
                ' cbFOnt112 and cbFOnt122.
                Select Case intIndex
                    Case 8
                        cbFont82.Checked = True
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 9
                        cbFont82.Checked = False
                        cbFOnt92.Checked = True
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 10
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = True
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 11
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = True
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 12
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = True
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 13
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = True
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 14
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = True
                        cbFont152.Checked = False
                        cbFont162.Checked = False
                    Case 15
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = True
                        cbFont162.Checked = False
                    Case 16
                        cbFont82.Checked = False
                        cbFOnt92.Checked = False
                        cbFont102.Checked = False
                        cbFOnt112.Checked = False
                        cbFOnt122.Checked = False
                        cbFont132.Checked = False
                        cbFont142.Checked = False
                        cbFont152.Checked = False
                        cbFont162.Checked = True
                End Select
            Case 3
                ' Group 3 uses the items ending in 3, from cbFont83 for size 8 up to cbFont163 for
                ' size 16, following the same one-checked rule.
                Select Case intIndex
                    Case 8
                        cbFont83.Checked = True
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 9
                        cbFont83.Checked = False
                        cbFont93.Checked = True
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 10
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = True
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 11
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = True
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 12
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = True
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 13
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = True
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 14
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = True
                        cbFont153.Checked = False
                        cbFont163.Checked = False
                    Case 15
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = True
                        cbFont163.Checked = False
                    Case 16
                        cbFont83.Checked = False
                        cbFont93.Checked = False
                        cbFont103.Checked = False
                        cbFont113.Checked = False
                        cbFont123.Checked = False
                        cbFont133.Checked = False
                        cbFont143.Checked = False
                        cbFont153.Checked = False
                        cbFont163.Checked = True
                End Select
            Case 4
                ' Group 4 covers the seven color buttons ending in 1. The index order is blue 1,
                ' yellow 2, green 3, brown 4, red 5, orange 6 and black 7, so green and brown are
                ' swapped relative to the order in which the buttons are written in each case.
                Select Case intIndex
                    Case 1
                        btnBlue1.Checked = True
                        btnYellow1.Checked = False
                        btnBrown1.Checked = False
                        btnGreen1.Checked = False
                        btnRed1.Checked = False
                        btnOrange1.Checked = False
                        btnBlack1.Checked = False
                    Case 2
                        btnBlue1.Checked = False
                        btnYellow1.Checked = True
                        btnBlue1.Checked = False
                        btnBrown1.Checked = False
                        btnGreen1.Checked = False
                        btnRed1.Checked = False
                        btnOrange1.Checked = False
                        btnBlack1.Checked = False
                    ' Index 3 checks the green button, not brown, so any caller passing a color
                    ' index must follow this mapping rather than the written button order.
                    Case 3
                        btnBlue1.Checked = False
                        btnYellow1.Checked = False
                        btnBlue1.Checked = False
                        btnBrown1.Checked = False
                        btnGreen1.Checked = True
                        btnRed1.Checked = False
                        btnOrange1.Checked = False
                        btnBlack1.Checked = False
                    ' Index 4 checks the brown button and clears the other six of the set.
                    Case 4
                        btnBlue1.Checked = False
                        btnYellow1.Checked = False
                        btnBlue1.Checked = False
                        btnBrown1.Checked = True
                        btnGreen1.Checked = False
                        btnRed1.Checked = False
                        btnOrange1.Checked = False
                        btnBlack1.Checked = False
                    Case 5
                        btnBlue1.Checked = False
                        btnYellow1.Checked = False
                        btnBlue1.Checked = False
                        btnBrown1.Checked = False
                        btnGreen1.Checked = False
                        btnRed1.Checked = True
                        btnOrange1.Checked = False
                        btnBlack1.Checked = False
                    Case 6
                        btnBlue1.Checked = False
                        btnYellow1.Checked = False
                        btnBlue1.Checked = False
                        btnBrown1.Checked = False
                        btnGreen1.Checked = False
                        btnRed1.Checked = False
                        btnOrange1.Checked = True
                        btnBlack1.Checked = False
                    Case 7
                        btnBlue1.Checked = False
                        btnYellow1.Checked = False
                        btnBlue1.Checked = False
                        btnBrown1.Checked = False
                        btnGreen1.Checked = False
                        btnRed1.Checked = False
                        btnOrange1.Checked = False
                        btnBlack1.Checked = True
                End Select
            Case 5
                ' Group 5 uses the same index-to-color order for the buttons ending in 2: 1 blue,
                ' 2 yellow, 3 green, 4 brown, 5 red, 6 orange, 7 black.
                Select Case intIndex
                    Case 1
                        btnBlue2.Checked = True
                        btnYellow2.Checked = False
                        btnBrown2.Checked = False
                        btnGreen2.Checked = False
                        btnRed2.Checked = False
                        btnOrange2.Checked = False
                        btnBlack2.Checked = False
                    Case 2
                        btnBlue2.Checked = False
                        btnYellow2.Checked = True
                        btnBlue2.Checked = False
                        btnBrown2.Checked = False
                        btnGreen2.Checked = False
                        btnRed2.Checked = False
                        btnOrange2.Checked = False
                        btnBlack2.Checked = False
                    Case 3
                        btnBlue2.Checked = False
                        btnYellow2.Checked = False
                        btnBlue2.Checked = False
                        btnBrown2.Checked = False
                        btnGreen2.Checked = True
                        btnRed2.Checked = False
                        btnOrange2.Checked = False
                        btnBlack2.Checked = False
                    Case 4
                        btnBlue2.Checked = False
                        btnYellow2.Checked = False
                        btnBlue2.Checked = False
                        btnBrown2.Checked = True
                        btnGreen2.Checked = False
                        btnRed2.Checked = False
                        btnOrange2.Checked = False
                        btnBlack2.Checked = False
                    Case 5
                        btnBlue2.Checked = False
                        btnYellow2.Checked = False
                        btnBlue2.Checked = False
                        btnBrown2.Checked = False
                        btnGreen2.Checked = False
                        btnRed2.Checked = True
                        btnOrange2.Checked = False
                        btnBlack2.Checked = False
                    Case 6
                        btnBlue2.Checked = False
                        btnYellow2.Checked = False
                        btnBlue2.Checked = False
                        btnBrown2.Checked = False
                        btnGreen2.Checked = False
                        btnRed2.Checked = False
                        btnOrange2.Checked = True
                        btnBlack2.Checked = False
                    Case 7
                        btnBlue2.Checked = False
                        btnYellow2.Checked = False
                        btnBlue2.Checked = False
                        btnBrown2.Checked = False
                        btnGreen2.Checked = False
                        btnRed2.Checked = False
                        btnOrange2.Checked = False
                        btnBlack2.Checked = True
                End Select
            Case 6
                ' Group 6 uses the same order for the buttons ending in 3, where the red one is
                ' named btnred3 in lower case.
                Select Case intIndex
                    Case 1
                        btnBlue3.Checked = True
                        btnYellow3.Checked = False
                        btnBrown3.Checked = False
                        btnGreen3.Checked = False
                        btnred3.Checked = False
                        btnOrange3.Checked = False
                        btnBlack3.Checked = False
                    Case 2
                        btnBlue3.Checked = False
                        btnYellow3.Checked = True
                        btnBlue3.Checked = False
                        btnBrown3.Checked = False
                        btnGreen3.Checked = False
                        btnred3.Checked = False
                        btnOrange3.Checked = False
                        btnBlack3.Checked = False
                    Case 3
                        btnBlue3.Checked = False
                        btnYellow3.Checked = False
                        btnBlue3.Checked = False
                        btnBrown3.Checked = False
                        btnGreen3.Checked = True
                        btnred3.Checked = False
                        btnOrange3.Checked = False
                        btnBlack3.Checked = False
                    Case 4
                        btnBlue3.Checked = False
                        btnYellow3.Checked = False
                        btnBlue3.Checked = False
                        btnBrown3.Checked = True
                        btnGreen3.Checked = False
                        btnred3.Checked = False
                        btnOrange3.Checked = False
                        btnBlack3.Checked = False
                    Case 5
                        btnBlue3.Checked = False
                        btnYellow3.Checked = False
                        btnBlue3.Checked = False
                        btnBrown3.Checked = False
                        btnGreen3.Checked = False
                        btnred3.Checked = True
                        btnOrange3.Checked = False
                        btnBlack3.Checked = False
                    Case 6
                        btnBlue3.Checked = False
                        btnYellow3.Checked = False
                        btnBlue3.Checked = False
                        btnBrown3.Checked = False
                        btnGreen3.Checked = False
                        btnred3.Checked = False
                        btnOrange3.Checked = True
                        btnBlack3.Checked = False
                    ' Index 7 checks the black button of the third set and clears the other six,
                    ' which is the last case handled; an index of 8 or more leaves the set
                    ' unchanged.
                    Case 7
                        btnBlue3.Checked = False
                        btnYellow3.Checked = False
                        btnBlue3.Checked = False
                        btnBrown3.Checked = False
                        btnGreen3.Checked = False
                        btnred3.Checked = False
                        btnOrange3.Checked = False
                        btnBlack3.Checked = True
                End Select
        End Select
    End Function

End Class
End Namespace
