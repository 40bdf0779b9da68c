' Handles the message form's option buttons, file attachments, reply and forward setup, countdown
' timers, deletion and recipient entry. Most option buttons only flip a matching check box, and
' that check box holds the option's state. Post destruct and auto destruct also share the timer
' label and list, and each one disables the other's button. Reply and Forward turn the open
' message into a new draft: the old sender moves into strTo, the current user into txtFrom, the
' subject gets its prefix and header B gets the original date once. The read-once timers count
' their section down, clear it and call updatemessage, which sends all three sections to the web
' service. TimerSeconds counts the destruct options down, then sets the message's status and
' closes the form.
#Region " Imports "

Imports System.Data.OleDb
Imports System.Math
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.SendKeys
Imports System.Threading
Imports MiroRex

#End Region

Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

#Region " Class Variables "

#End Region

#Region " Classes "

    ''' <summary>
    ''' Plain pair of integer X and Y coordinates.
    ''' </summary>
    Private Structure POINTAPI

        Dim X As Integer
        Dim Y As Integer

    End Structure

#End Region

#Region " Form Designer Code "

#End Region

    ''' <summary>
    ''' The button works in two presses: while cb128 is unchecked it shows the key box and checks
    ''' cb128, and while cb128 is checked it decrypts the three sections with strUnlock and resets
    ''' the form.
    ''' </summary>
    Private Sub btn128_Click() Handles btn128.Click

        If cb128.Checked Then

            ' All three sections are decrypted into locals before any text box is written, so if a
            ' Decrypt call throws, none of the sections is changed.
            Dim strDecryptA As String = Decrypt(Trim(txtHeaderA.Text), strUnlock)
            Dim strDecryptB As String = Decrypt(Trim(txtHeaderB.Text), strUnlock)
            Dim strDecryptC As String = Decrypt(Trim(txtHeaderC.Text), strUnlock)

            txtHeaderA.Text = strDecryptA
            txtHeaderB.Text = strDecryptB
            txtHeaderC.Text = strDecryptC

            lblDecrypt.Visible = False
            txtDecrypt.Clear()
            txtDecrypt.Visible = False

            txtHeaderA.ReadOnly = False
            txtHeaderB.ReadOnly = False
            txtHeaderC.ReadOnly = False

            txtDecrypt.ReadOnly = False
            cb128.Checked = False
            ' The key is cleared after use, so a later decrypt works only once strUnlock is set
            ' again.
            strUnlock = ""

            strDecryptA = ""
            strDecryptB = ""
            strDecryptC = ""

        Else

            lblDecrypt.Visible = True
            txtDecrypt.Visible = True
            txtDecrypt.Focus()
            cb128.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' Each of these toggle buttons only flips its check box; other code reads the check box, not
    ''' the button.
    ''' </summary>
    Private Sub btnReadOnceA_Click() Handles btnReadOnceA.Click

        If cbReadOnceA.Checked Then
            cbReadOnceA.Checked = False
        Else
            cbReadOnceA.Checked = True
        End If

    End Sub

    Private Sub btnReadOnceB_Click() Handles btnReadOnceB.Click

        If cbReadOnceB.Checked Then
            cbReadOnceB.Checked = False
        Else
            cbReadOnceB.Checked = True
        End If

    End Sub

    Private Sub btnReadOnceC_Click() Handles btnReadOnceC.Click

        If cbReadOnceC.Checked Then
            cbReadOnceC.Checked = False
        Else
            cbReadOnceC.Checked = True
        End If

    End Sub

    Private Sub btnViewOnceAttachment_Click() Handles btnViewOnceAttachment.Click

        If cbViewOnce.Checked Then
            cbViewOnce.Checked = False
        Else
            cbViewOnce.Checked = True
        End If

    End Sub

    ' Attach Files
    Private Sub btnAttach_Click() Handles btnAttach.Click

        Dim result As New DialogResult
        Dim strOrgFName, strFName As String
        Dim intNumFiles, i As Integer
        Dim intFsize As Long
        Dim objInfo As FileInfo

        ' If the dialog is cancelled, the list is left as it was, but the cbAttach check below
        ' still runs.
        result = OFDAttach.ShowDialog()

        If result = DialogResult.OK Then

            'Display the User Selected Files in the List
            intNumFiles = OFDAttach.FileNames.GetUpperBound(0)

            ' GetUpperBound gives the last index, not a count, so the loop includes it; one
            ' selected file gives 0 and a single pass.
            For i = 0 To intNumFiles
                objInfo = New FileInfo(OFDAttach.FileNames(i))
                ' The size is bytes divided by 1000, rounded by CLng: 1600 bytes gives 1.6 and
                ' shows 2 KB, and 400 bytes gives 0 KB.
                intFsize = CLng(objInfo.Length / 1000)

                ' With no backslash or slash, LastIndexOfAny gives -1, so the start index is 0 and
                ' the whole string is kept.
                strOrgFName = OFDAttach.FileNames(i).ToString.Substring(OFDAttach.FileNames(i).ToString.LastIndexOfAny("\/".ToCharArray()) + 1)

                ' Names are cut or padded to exactly 40 characters so the size text lines up in
                ' the list; a 10-character name gets 30 trailing spaces.
                If strOrgFName.Length >= 40 Then
                    strFName = strOrgFName.Substring(0, 40) & " - Size:  " & intFsize.ToString & " KB"
                Else
                    strFName = strOrgFName.PadRight(40) & " - Size:  " & intFsize.ToString & " KB"
                End If

                ' The list keeps the display text and also the full path, which is needed to reach
                ' the file later.
                ListAddItem(lstFiles, strFName, OFDAttach.FileNames(i), 0)
            Next

        End If

        ' cbAttach follows the whole list, including files added by earlier presses, not just this
        ' selection.
        If lstFiles.Items.Count > 0 Then
            cbAttach.Checked = True
        Else
            cbAttach.Checked = False
        End If

    End Sub

    Private Sub btnDODDelete_Click() Handles btnDODDelete.Click

        If cbDODDeletion.Checked Then
            cbDODDeletion.Checked = False
        Else
            cbDODDeletion.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Turning post destruct on disables the auto destruct button, and turning it off resets
    ''' cbTimer to its first entry and enables that button again. This keeps at most one destruct
    ''' option active.
    ''' </summary>
    Private Sub btnPostDestruct_Click() Handles btnPostDestruct.Click

        If cbPostDestruct.Checked Then

            cbPostDestruct.Checked = False
            lblMsgTimer.Visible = False
            cbTimer.Visible = False
            cbTimer.SelectedIndex = 0
            btnADWarning.Enabled = True
            intPostDestruct = 0

        Else

            lblMsgTimer.Visible = True
            cbTimer.Visible = True
            cbPostDestruct.Checked = True
            btnADWarning.Enabled = False
            ' With a value of 1, the next TimerSeconds tick shows "Post Destruct in: 1", counts
            ' down to 0, sets the status and closes the form.
            intPostDestruct = 1

        End If

    End Sub

    Private Sub btnNoPhoto_Click() Handles btnNoPhoto.Click

        If cbNoPhoto.Checked Then
            cbNoPhoto.Checked = False
        Else
            cbNoPhoto.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Mirror of btnPostDestruct_Click for auto destruct, using intADWarning and disabling the post
    ''' destruct button while it is on.
    ''' </summary>
    Private Sub btnADWarning_Click() Handles btnADWarning.Click

        If cbAdWarning.Checked Then
            cbAdWarning.Checked = False
            lblMsgTimer.Visible = False
            cbTimer.Visible = False
            cbTimer.SelectedIndex = 0
            btnPostDestruct.Enabled = True
            intADWarning = 0
        Else
            cbAdWarning.Checked = True
            lblMsgTimer.Visible = True
            cbTimer.Visible = True
            btnPostDestruct.Enabled = False
            intADWarning = 1
        End If

    End Sub

    Private Sub btnConfirmReceipt_Click() Handles btnConfirmReceipt.Click

        If cbConfirmReceipt.Checked Then
            cbConfirmReceipt.Checked = False
        Else
            cbConfirmReceipt.Checked = True
        End If

    End Sub

    Private Sub btnNoForward_Click() Handles btnNoForward.Click

        If cbNoForward.Checked Then
            cbNoForward.Checked = False
        Else
            cbNoForward.Checked = True
        End If

    End Sub

    Private Sub txtDecrypt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDecrypt.TextChanged

    End Sub

    ''' <summary>
    ''' Spins until the player leaves the playing state, so a new sound does not cut off the
    ''' previous one, then loads and plays strPlayFile. The loop holds the calling thread until
    ''' then.
    ''' </summary>
    Private Sub playSound()
        Do While Player1.playState = WMPLib.WMPPlayState.wmppsPlaying
        Loop
        Player1.URL = strPlayFile
        Player1.Ctlcontrols.play()

    End Sub

#Region " Reply To & Forward Email "

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' A reply goes only to the original sender: the user list and Add button are hidden, and
    ''' lstSendTo is filled from the cbUsers entry that matches strFrom.
    ''' </summary>
    Private Sub btnReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReply.Click

        Dim x As Integer
        Dim strItemUser As String = ""
        Dim strFromUser As String = ""

        btnDelete.Enabled = False
        txtMsgID.Text = "Pending"
        btnAdd.Visible = False
        btnSend.Enabled = True
        cbUsers.Visible = False
        Label7.Visible = False
        LoadUsers()
        Panel2.Enabled = True
        btnAdd.Enabled = True
        lstSendTo.Items.Clear()
        lstSendTo.Visible = True

        For x = 0 To cbUsers.Items.Count - 1
            ' Names are compared on their first 10 characters, lowercased. If an item or strFrom
            ' is shorter than 10 characters, Substring throws, and the empty Catch skips that
            ' item.
            Try
                strItemUser = cbUsers.Items(x).ToString.Substring(0, 10).ToLower
                strFromUser = strFrom.Substring(0, 10).ToLower
                If String.Compare(strItemUser, strFromUser) = 0 Then
                    cbUsers.SelectedIndex = x
                    ' For item "user01    x" and company "C1" this adds "user01
                    ' (C1.user01.SelbeRen)". The name is padded to 11 and then trimmed inside
                    ' the parentheses.
                    lstSendTo.Items.Add(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10).PadRight(11) & "(" & Trim(strCompanyID) & "." & Trim(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10)) & ".SelbeRen)")
                End If
            Catch
            End Try
        Next

        ' The old sender is kept in strTo, padded to 10 characters, before txtFrom is overwritten
        ' with the current user.
        strTo = txtFrom.Text.PadRight(10)
        txtFrom.Text = strUser
        ' Forward writes "Forwarded Message Re:" plus two spaces. That prefix is 21 characters, so
        ' Substring(22) also drops one space, and the remaining leading space is trimmed further
        ' down.
        If txtSubject.Text.StartsWith("Forwarded Message Re:") Then
            txtSubject.Text = txtSubject.Text.ToString.Substring(22)
        End If
        If txtSubject.Text.ToString.StartsWith("RE:") Then
        Else : txtSubject.Text = "RE:  " & txtSubject.Text
        End If
        ' This check keeps the header from being added twice. The header records the message's own
        ' date (strReceived): LoadUsers has already set txtMsgDate to now.
        If txtHeaderB.Text.ToString.StartsWith("Original Message Dated:") Then
        Else : txtHeaderB.Text = "Original Message Dated:  " & Trim(strReceived) & vbCrLf & vbCrLf & txtHeaderB.Text
        End If
        txtSubject.ReadOnly = False
        ' The ToShortDateString assignment below replaces this value, so the field ends up showing
        ' only the date.
        txtMsgDate.Text = System.DateTime.Now.ToString
        txtSubject.Text = Trim(txtSubject.Text)
        txtHeaderA.Text = Trim(txtHeaderA.Text)
        txtHeaderB.Text = Trim(txtHeaderB.Text)
        txtHeaderC.Text = Trim(txtHeaderC.Text)
        PanelButtons.Enabled = True
        txtMsgDate.Text = System.DateTime.Now.ToShortDateString
        tsHeaderA.Enabled = True
        tsHeaderB.Enabled = True
        tsHeaderC.Enabled = True
        Text = "WelreLix (Reply To Message)"

    End Sub

    ''' <summary>
    ''' The three read-once timers work the same way: each tick lowers the section's counter and
    ''' shows it in the label. At exactly 0 the section is cleared, the timer stops and the server
    ''' copy is updated.
    ''' </summary>
    Private Sub timerCurrentTimeC_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCurrentTimeC.Tick

        intCurrentTimeC = intCurrentTimeC - 1

        lblSectionC.Text = "Section C - Read Once.  Time Left:  " & intCurrentTimeC & " Seconds..."

        If intCurrentTimeC = 0 Then
            txtHeaderC.Clear()
            timerCurrentTimeC.Stop()
            timerCurrentTimeC.Enabled = False
            ' updatemessage sends all three sections, so a section another timer already cleared
            ' goes as empty text.
            Call updatemessage()
        End If

    End Sub

    Private Sub TimerCurrentTimeB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCurrentTimeB.Tick

        intCurrentTimeB = intCurrentTimeB - 1

        lblSectionB.Text = "Section B - Read Once.  Time Left:  " & intCurrentTimeB & " Seconds..."

        If intCurrentTimeB = 0 Then
            txtHeaderB.Clear()
            TimerCurrentTimeB.Stop()
            TimerCurrentTimeB.Enabled = False
            Call updatemessage()
        End If

    End Sub

    Private Sub timerCurrentTimeA_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCurrentTimeA.Tick

        intCurrentTimeA = intCurrentTimeA - 1

        lblSectionA.Text = "Section A - Read Once.  Time Left:  " & intCurrentTimeA & " Seconds..."

        If intCurrentTimeA = 0 Then
            txtHeaderA.Clear()
            timerCurrentTimeA.Stop()
            timerCurrentTimeA.Enabled = False
            Call updatemessage()
        End If

    End Sub

    ''' <summary>
    ''' The two destruct counters are checked on their own in the same tick, and each one reaching 0
    ''' sets status 3 and closes the form.
    ''' </summary>
    Private Sub TimerSeconds_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSeconds.Tick

        If intPostDestruct > 0 Then
            Me.Text = "Read Message:  Post Destruct in:  " & intPostDestruct

            intPostDestruct = intPostDestruct - 1

            If intPostDestruct = 0 Then

                Dim Web As New wsEmail.DORLAZAWebService()
                ' Status 3 is the same value btnDelete sends.
                Dim bUpdate As Boolean = Web.SetMsgStatus("demo0001", intMsgID, 3)

                Me.Close()
            End If

        End If

        If intADWarning > 0 Then
            Me.Text = "Read Message:  Auto Destruct in:  " & intADWarning

            intADWarning = intADWarning - 1

            If intADWarning = 0 Then

                Dim Web As New wsEmail.DORLAZAWebService()

                Dim bUpdate As Boolean = Web.SetMsgStatus("demo0001", intMsgID, 3)

                Me.Close()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends the message id and the three trimmed sections to the service. Any exception stays
    ''' inside the Catch, and the function returns no value, so callers always get 0.
    ''' </summary>
    Function updatemessage() As Integer

        Try
            Dim Web As New wsEmail.DORLAZAWebService()
            Dim bUpdate As Boolean = Web.UpdateMessage("demo0001", intMsgID, Trim(txtHeaderA.Text), Trim(txtHeaderB.Text), Trim(txtHeaderC.Text))


        Catch myException As Exception
            Dim Msg As String
            Dim intError As Integer
            Msg = myException.Message()
            intError = 1
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Unlike Reply, Forward leaves the user list and Add button visible and starts with an empty
    ''' recipient list, so recipients are picked by hand.
    ''' </summary>
    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click

        txtMsgID.Text = "Pending"
        btnDelete.Enabled = False
        PanelMsgInfo.Enabled = True
        cbUsers.Visible = True
        cbUsers.Enabled = True
        btnAdd.Enabled = True
        Label7.Visible = True
        LoadUsers()
        btnAdd.Visible = True
        Panel2.Enabled = True
        btnAdd.Enabled = True
        btnAdd.Visible = True
        lstSendTo.Items.Clear()
        lstSendTo.Visible = True
        strTo = txtFrom.Text.PadRight(10)
        txtFrom.Text = strUser
        btnSend.Enabled = True
        PanelButtons.Enabled = True
        txtMsgDate.Text = System.DateTime.Now.ToShortDateString
        tsHeaderA.Enabled = True
        tsHeaderB.Enabled = True
        tsHeaderC.Enabled = True
        txtSubject.ReadOnly = False
        ' Substring(4) drops "RE:" and one of the two spaces that Reply writes, so a space stays
        ' before the subject text.
        If txtSubject.Text.ToString.StartsWith("RE:") Then
            txtSubject.Text = txtSubject.Text.ToString.Substring(4)
        End If
        If txtSubject.Text.ToString.StartsWith("Forwarded Message Re:") Then
        Else : txtSubject.Text = "Forwarded Message Re:  " & txtSubject.Text
        End If
        If txtHeaderB.Text.ToString.StartsWith("Original Message Dated:") Then
        Else : txtHeaderB.Text = "Original Message Dated:  " & Trim(strReceived) & vbCrLf & vbCrLf & txtHeaderB.Text
        End If
        ' The Now.ToShortDateString assignment above is replaced here, so on a forward the field
        ' shows both date and time.
        txtMsgDate.Text = System.DateTime.Now.ToString
        txtSubject.Text = Trim(txtSubject.Text)
        txtHeaderA.Text = Trim(txtHeaderA.Text)
        txtHeaderB.Text = Trim(txtHeaderB.Text)
        txtHeaderC.Text = Trim(txtHeaderC.Text)
        Text = "WelreLix (Forward Message)"

    End Sub

#Region " Delete Message "

    ''' <summary>
    ''' Reply and Forward set txtMsgID to "Pending" and disable this button, so CInt is not run on
    ''' that text.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim Web As New wsEmail.DORLAZAWebService()

        Web.SetMsgStatus("demo0001", CInt(txtMsgID.Text), 3)

        Me.Close()

    End Sub

#End Region

    Private Sub btnReadOnceA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadOnceA.Load

    End Sub

    Private Sub btnADWarning_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADWarning.Load

    End Sub

    Private Sub btnPostDestruct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPostDestruct.Load

    End Sub

    Private Sub txtHeaderB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeaderB.TextChanged

    End Sub

    Private Sub txtManual_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtManual.Leave

        ' Leaving the box with text in it adds the selected user through btnAdd, then clears the
        ' box for the next name.
        If Trim(txtManual.Text) <> "" Then
            btnAdd.PerformClick()
            txtManual.Clear()
        End If

    End Sub

    Private Sub txtManual_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtManual.TextChanged

        ' The loop does not stop at the first match, so the last item that starts with the typed
        ' text is selected; with items "ann" and "anna", typing "an" selects "anna". Blank text
        ' matches every item, and no match selects item 0.
        Dim x, intFound As Integer
        intFound = 0
        For x = 0 To cbUsers.Items.Count - 1
            If cbUsers.Items(x).ToString.StartsWith(Trim(txtManual.Text)) Then
                cbUsers.SelectedIndex = x
                intFound = 1
            End If
        Next
        If intFound = 0 Then cbUsers.SelectedIndex = 0

    End Sub

    Private Sub txtCC_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCC.Leave

        Dim blnValidEmail As Boolean

        ' A blank box is ignored so that leaving it empty shows no error.
        If Trim(txtCC.Text) = "" Then

        Else

            blnValidEmail = ChkValidEmail(Trim(txtCC.Text), 255, True)

            If blnValidEmail = False Then

                MessageBox.Show(Trim(txtCC.Text) & " is not a valid Email Address!!!", "SelbeRen Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' An invalid address stays selected in the box with focus returned, so it can be
                ' corrected at once.
                txtCC.SelectAll()
                txtCC.Focus()

            Else

                ' A valid address moves to lstExternal, and the box is cleared and refocused for
                ' the next one.
                lstExternal.Items.Add(Trim(txtCC.Text))
                txtCC.Clear()
                txtCC.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Removes only the selected entry; with nothing selected SelectedIndex is -1 and the list is
    ''' unchanged.
    ''' </summary>
    Private Sub lstExternal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExternal.DoubleClick
        ' Label21 under the list: "Double Click on Recipient to Remove From List".
        If lstExternal.SelectedIndex >= 0 Then lstExternal.Items.RemoveAt(lstExternal.SelectedIndex)
    End Sub

    ' Description: Notification handling method.
    Public Sub SmtpClient_OnCompleted(ByVal sender As Object, ByVal e As AsyncCallback)

        MsgBox("Complete", MsgBoxStyle.OkOnly)

    End Sub

    Public Sub SendExternal()

        Try
            ' EndSend waits for the send and throws its failure, which goes on to the caller.
            mySMTPs.EndSend(mySMTPs.BeginSend())
            mySMTPs.Dispose()
        Catch e As Exception
            Dim intError As Integer
            Dim ErrMsg As String
            ErrMsg = e.Message
            intError = 1
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' so the caller sees the send failure.
            Throw
        End Try

    End Sub

    Private Sub btnTextOnly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
End Namespace
