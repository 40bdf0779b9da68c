Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports MiroRex.Mail
Imports WelreLix.wsEmail
Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activated fires every time the form regains focus, so intFirstLoad gates all of this setup
    ''' to the first activation only; later activations do nothing.
    ''' </summary>
    Private Sub ComposeMailMessageForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If intFirstLoad = 0 Then
            intFirstLoad = 1
            RetrieveFolders()
            Dim i As Integer
            ' Fills cbTimer with 120 entries, "1 - Seconds" through "120 - Seconds", so list index
            ' n stands for n + 1 seconds; btnSend_Click relies on this when it computes
            ' cbTimer.SelectedIndex + 1.
            For i = 1 To 120
                cbTimer.Items.Add(i & " - Seconds")
            Next
            clrBtnColor = System.Drawing.Color.Blue
            cbTimer.SelectedIndex = 0
            Dim objEvent As HandleEvents = New HandleEvents
            cbFont8.Checked = True
            cbFont82.Checked = True
            cbFont83.Checked = True
            btnBlack1.Checked = True
            btnBlack2.Checked = True
            btnBlack3.Checked = True
            ' Timer1 and Panel3 stay active only when intFormCount is exactly 2; any other count
            ' turns the timer off and hides the panel before the mode-specific setup below.
            If intFormCount = 2 Then    'This is Here to Fix a Close Error on the Form
                getstatus()
            Else
                Timer1.Enabled = False
                Panel3.Visible = False
            End If

            ' intReply picks the mode. 0 starts a blank message. 1 shows a received message
            ' read-only. 2 pre-selects and locks the user matching strTo. 3 adds matching users to
            ' the send list and leaves the user list editable.
            Select Case intReply

                Case 0
                    LoadUsers()
                    txtMsgID.Text = "Pending"
                    txtMsgID.Enabled = False
                    txtSubject.ReadOnly = False

                Case 1
                    ' When int128 is 1, the three sections are held encrypted. The typed key must
                    ' match the trimmed str128Key under a case-sensitive comparison before each
                    ' section is replaced by its decrypted text.
                    If int128 = 1 Then

                        Dim strUserKey As String
                        strUserKey = InputBox("Please Enter Decrypt Key:", "SelbeRen Program Message", "", -1, -1)
                        If String.Compare(strUserKey, Trim(str128Key)) = 0 Then

                            ' Decrypt returns the exception message instead of throwing, so a
                            ' section that fails to decrypt shows that message text in its box.
                            strMessageA = Decrypt(strMessageA, str128Key)
                            strMessageB = Decrypt(strMessageB, str128Key)
                            strMessageC = Decrypt(strMessageC, str128Key)


                        Else
                            MessageBox.Show("Invalid Decryption Key!!!", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Close()

                        End If

                    End If
                    btnReply.Enabled = True
                    ' Forward is offered only when intNoForward is 0; the read-once checks below
                    ' can still switch it off again.
                    btnForward.Enabled = (intNoForward = 0)
                    ' Each read-once section sets its own counter to 30, starts its own timer and
                    ' turns its header red. Any one of the three is enough to disable both Reply
                    ' and Forward.
                    If intReadOnceA > 0 Then
                        intCurrentTimeA = 30
                        timerCurrentTimeA.Enabled = True
                        timerCurrentTimeA.Start()
                        txtHeaderA.ForeColor = System.Drawing.Color.Red
                        lblSectionA.Text = "Section A - Read Once"
                        btnReply.Enabled = False
                        btnForward.Enabled = False

                    End If
                    If intReadOnceB > 0 Then
                        intCurrentTimeB = 30
                        TimerCurrentTimeB.Enabled = True
                        TimerCurrentTimeB.Start()
                        txtHeaderB.ForeColor = System.Drawing.Color.Red
                        lblSectionB.Text = "Section B - Read Once"
                        btnReply.Enabled = False
                        btnForward.Enabled = False
                    End If
                    If intReadOnceC > 0 Then
                        intCurrentTimeC = 30
                        timerCurrentTimeC.Enabled = True
                        timerCurrentTimeC.Start()
                        txtHeaderC.ForeColor = System.Drawing.Color.Red
                        lblSectionC.Text = "Section C - Read Once"
                        btnReply.Enabled = False
                        btnForward.Enabled = False
                    End If

                    ' Attachment names come from the web service, keyed by the trimmed lower-case
                    ' user and intMsgID. Null entries are skipped, and any failure, including the
                    ' call itself, is caught, leaving lstFiles empty or partly filled.
                    If intAttachedFiles > 0 Then
                        Dim intFile As Integer
                        Try
                            Dim myWebService As wsEmail.DORLAZAWebService = New wsEmail.DORLAZAWebService()
                            strAttFiles = myWebService.RetrieveFileNames("<SERVICE_KEY>", Trim(strUser.ToLower), intMsgID)
                            If Not strAttFiles Is Nothing Then
                                For intFile = 0 To strAttFiles.Length - 1
                                    Try
                                        If Not strAttFiles(intFile) Is Nothing Then
                                            lstFiles.Items.Add(strAttFiles(intFile))
                                        End If
                                    Catch
                                    End Try
                                Next
                            End If
                        Catch ex As Exception
                            Dim strError As String = ex.Message
                            Dim intError As Integer = 1
                        End Try

                    End If

                    If intViewOnce = 1 Then
                        MessageBox.Show("The attachments are set to View Once.  You will only be able to open them One Time and they will then be removed from the Message.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' TimerSeconds starts when either destruct value is above zero; intADWarning
                    ' also first tells the reader how many seconds they have.
                    If intPostDestruct > 0 Then
                        TimerSeconds.Enabled = True
                        TimerSeconds.Start()
                    End If
                    If intADWarning > 0 Then
                        MessageBox.Show("This is a Self Destructing Message.  You have:  " + intADWarning.ToString() + " Seconds to Read it.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        TimerSeconds.Enabled = True
                        TimerSeconds.Start()
                    End If
                    ' Viewing mode locks the compose panels, hides the recipient picker and Send,
                    ' and loads the shared message fields into the form. Section A falls back to
                    ' strMessage when strMessageA is empty.
                    PanelButtons.Enabled = False
                    Panel2.Enabled = False
                    txtHeaderA.Text = strMessageA
                    If txtHeaderA.Text = "" Then txtHeaderA.Text = strMessage
                    txtHeaderB.Text = strMessageB
                    txtHeaderC.Text = strMessageC
                    txtFrom.Text = Trim(strFrom)
                    txtSubject.Text = strSubject
                    txtMsgID.Text = strMsgID
                    txtMsgDate.Text = Trim(strReceived)
                    txtMsgID.Enabled = False
                    txtMsgID.Enabled = False
                    btnSend.Enabled = False
                    Label7.Visible = False
                    cbUsers.Visible = False
                    btnAdd.Visible = False
                    btnDelete.Enabled = True

                ' intReply is reset to 0 before the recipient search. A user matches when the
                ' first ten characters of the list item, lower-cased, equal strTo padded to ten.
                ' Because items are built as name + " (" + ..., a name like "bob" only matches if
                ' it is stored padded to ten, as "bob" plus seven spaces.
                Case 2
                    intReply = 0
                    LoadUsers()
                    For i = 0 To cbUsers.Items.Count - 1
                        ' Substring(0, 10) throws for any list item shorter than ten characters,
                        ' and nothing in this loop catches it.
                        If cbUsers.Items(i).ToString.Substring(0, 10).ToLower = strTo.PadRight(10).ToLower Then
                            cbUsers.SelectedIndex = i
                            cbUsers.Enabled = False
                            btnAdd.Enabled = False
                            txtFrom.Enabled = False
                            txtSubject.Text = "Re:  " + txtSubject.Text
                            txtHeaderB.Text = "Original Message: " & vbCrLf & vbCrLf & txtHeaderB.Text
                            ' The subject and the three sections end up holding the trimmed stored
                            ' values, which are assigned after the prefixed text above.
                            Dim str As String = strSubject
                            str = Trim(str)
                            txtSubject.Text = str
                            str = strMessageA
                            str = Trim(str)
                            txtHeaderA.Text = str
                            str = strMessageB
                            str = Trim(str)
                            txtHeaderB.Text = str
                            str = strMessageC
                            str = Trim(str)
                            txtHeaderC.Text = str

                            txtSubject.ReadOnly = False

                            txtHeaderB.Focus()
                            ' Recipient lines are the ten-character user id padded to 11, then the
                            ' company id, a dot, the trimmed id and a fixed suffix in parentheses.
                            ' btnSend_Click reads back only the first ten characters as the
                            ' recipient id.
                            lstSendTo.Items.Add(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10).PadRight(11) + "(" + Trim(strIDCompany) + "." + Trim(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10)) + ".SelbeRen)")
                            txtMsgID.Enabled = False
                            txtMsgID.Text = "Pending"
                            txtFrom.Text = strFrom
                        End If
                    Next

                ' Every user whose first ten characters exactly match the first ten of strTo is
                ' selected and added through btnAdd, which removes it from cbUsers. The Catch
                ' absorbs a strTo shorter than ten characters, and indexes that run past the list
                ' as it shrinks.
                Case 3
                    intReply = 0
                    LoadUsers()
                    For i = 0 To cbUsers.Items.Count - 1
                        Try
                            If String.Compare(cbUsers.Items(i).ToString.Substring(0, 10), strTo.Substring(0, 10)) = 0 Then
                                cbUsers.SelectedIndex = i
                                btnAdd.PerformClick()
                            End If
                        Catch
                        End Try
                    Next

                    txtSubject.Text = "Re:  " + txtSubject.Text
                    txtSubject.ReadOnly = False
                    txtMsgID.Enabled = False
                    txtMsgID.Text = "Pending"
                    ' The original send date from dtMsgDate is prefixed to section B, with blank
                    ' lines on either side.
                    txtHeaderB.Text = vbCrLf & vbCrLf & "Original Message Dated " & dtMsgDate.ToShortDateString & vbCrLf & vbCrLf & txtHeaderB.Text
                    Dim str As String = strMessageA
                    str = Trim(str)
                    txtHeaderA.Text = str
                    str = strMessageB
                    str = Trim(str)
                    ' Selection returns to the first remaining user, so the next Add starts from
                    ' the top of the list.
                    cbUsers.SelectedIndex = 0


                    str = strMessageC
                    str = Trim(str)
                    txtHeaderC.Text = str
                    txtFrom.Text = strUser
                    cbUsers.Enabled = True
                    btnAdd.Enabled = True

            End Select


        End If


    End Sub


    ''' <summary>
    ''' On close, the caller is shown and re-enabled again. When frmPassed is the status form,
    ''' frmPassed2 is restored instead. Any error here, such as an unset form reference, is
    ''' swallowed, and UpdateFolders runs either way.
    ''' </summary>
    Private Sub ComposeMailMessageForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If frmPassed.Name = "StatusForm" Then
                frmPassed2.Show()
                frmPassed2.Enabled = True
            Else
                frmPassed.Enabled = True
                frmPassed.Show()
            End If
        Catch

        End Try
        UpdateFolders()


    End Sub

    Private Sub ComposeMailMessageForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' Asks the web service for the account's users and binds the result to dgUsers through its
    ''' "Users" member. Each row becomes a cbUsers item of the form "column0 (trimmed column1)". It
    ''' then sorts the list, selects the first item, and clears the send list, From and date. It
    ''' always returns 0, and btnSend_Click also calls it to rebuild the lists after a failed send.
    ''' </summary>
    Function LoadUsers() As Integer
        Dim myMail As wsEmail.DORLAZAWebService = New wsEmail.DORLAZAWebService()
        Dim dsData As DataSet
        Dim intRow As Integer
        dsData = New DataSet
        cbUsers.Items.Clear()
        cbUsers.Enabled = True
        dsData = myMail.RetrieveUsers("<SERVICE_KEY>", strAcct, strUser, strPassword, 0)
        dgUsers.DataSource = dsData
        dgUsers.DataMember = "Users"
        For intRow = 0 To dsData.Tables(0).Rows.Count - 1
            cbUsers.Items.Add(dgUsers.Item(intRow, 0) & " (" & Trim(dgUsers.Item(intRow, 1)) & ")")
        Next
        cbUsers.Sorted = True
        ' Setting SelectedIndex to 0 throws when the service returned no rows, since the combo box
        ' is then empty.
        cbUsers.SelectedIndex = 0
        cbUsers.Enabled = True
        lstSendTo.Items.Clear()
        txtFrom.Text = Trim(strUser)
        txtMsgDate.Text = Date.Now
        btnAdd.Enabled = True
        Return 0
    End Function

    ''' <summary>
    ''' DES encryption: the key is the UTF-8 bytes of the first eight characters of strEncrKey, the
    ''' IV is the same fixed array Decrypt uses, and the result is Base64. A key shorter than eight
    ''' characters, or one whose first eight encode to anything but eight bytes, fails. Any failure
    ''' returns the exception message, which callers cannot tell apart from ciphertext.
    ''' </summary>
    Private Shared Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))
            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(strText)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' The reverse of Encrypt: Base64-decode, DES-decrypt with the same key rule and IV, then UTF-8
    ''' decode. The initial inputByteArray allocation is replaced by the FromBase64String result.
    ''' Bad Base64, a wrong key or a short key all return the exception message as the result.
    ''' </summary>
    Private Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim inputByteArray(strText.Length) As Byte

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8))
            Dim des As New DESCryptoServiceProvider()
            inputByteArray = Convert.FromBase64String(strText)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            Return encoding.GetString(ms.ToArray())
        Catch ex As Exception
            Return ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Moves the selected user into lstSendTo in the recipient format and keeps the original item
    ''' in alKeepID. It then removes the user from cbUsers, so no user can be added twice.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        lstSendTo.Items.Add(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10).PadRight(11) + "(" + Trim(strIDCompany) + "." + Trim(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10)) + ".SelbeRen)")
        alKeepID.Add(cbUsers.Items(cbUsers.SelectedIndex))

        lstSendTo.Sorted = True
        cbUsers.Items.RemoveAt(cbUsers.SelectedIndex)
        ' Once every user has been moved, a placeholder item keeps the combo box non-empty, which
        ' keeps SelectedIndex = 0 valid, and adding is disabled.
        If cbUsers.Items.Count = 0 Then
            cbUsers.Items.Add("No More Users to Send To!")
            btnAdd.Enabled = False
            cbUsers.SelectedIndex = 0
            cbUsers.Enabled = False

        Else
            cbUsers.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Removing the selected item can leave the index at -1, so it is forced back to 0. This would
    ''' throw if the list were ever empty, which the placeholder in btnAdd_Click prevents.
    ''' </summary>
    Private Sub cbUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUsers.SelectedIndexChanged
        If cbUsers.SelectedIndex < 0 Then
            cbUsers.SelectedIndex = 0
        End If
    End Sub
    'Callback procedure
    Private Sub Callback(ByVal result As IAsyncResult)
        MsgBox("Ok")
    End Sub

    ''' <summary>
    ''' Sends one message per internal recipient through the web service, then mails each external
    ''' address by SMTP. It reports the collected failures, positions the status form and closes
    ''' this form.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim strHeaderA As String
        Dim strHeaderB As String
        Dim strHeaderC As String
        btnSend.Enabled = False
        Dim myWebService As wsEmail.DORLAZAWebService = New wsEmail.DORLAZAWebService()
        Dim MyOptions As wsEmail.MailOptions = New wsEmail.MailOptions()
        Dim intSendOK As Integer = 0
        Dim alSendFail As ArrayList = New ArrayList()
        Dim intConfirmRec As Integer = 0
        Dim intMsgNum As Integer
        If cbConfirmReceipt.Checked = True Then
            intConfirmRec = 1
        End If
        ' With no recipients chosen, the current combo selection is taken as the single recipient,
        ' using the same steps as btnAdd_Click.
        If lstSendTo.Items.Count = 0 Then
            lstSendTo.Items.Add(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10).PadRight(11) + "(" + Trim(strIDCompany) + "." + Trim(cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10)) + ".SelbeRen)")
            alKeepID.Add(cbUsers.Items(cbUsers.SelectedIndex))

            lstSendTo.Sorted = True
            cbUsers.Items.RemoveAt(cbUsers.SelectedIndex)
            If cbUsers.Items.Count = 0 Then
                cbUsers.Items.Add("No More Users to Send To!")
                btnAdd.Enabled = False
                cbUsers.SelectedIndex = 0
                cbUsers.Enabled = False

            Else
                cbUsers.SelectedIndex = 0
            End If
        End If


        ' A blank or whitespace-only subject is sent as "No Subject".
        If Trim(txtSubject.Text) = "" Then
            txtSubject.Text = "No Subject"
        End If
        strHeaderA = ""
        strHeaderB = ""

        Dim strNewSubject As String

        Dim inti As Integer
        For inti = 0 To lstSendTo.Items.Count - 1
            ' With cb128 checked, the section text goes out unchanged and only the subject loses
            ' apostrophes. Otherwise apostrophes are stripped from all three sections and the
            ' subject, and the stripped text is written back into the boxes before their RTF is
            ' read below.
            If cb128.Checked = True Then


                strHeaderA = txtHeaderA.Text
                strHeaderB = txtHeaderB.Text
                strHeaderC = txtHeaderC.Text

                strNewSubject = txtSubject.Text
                strNewSubject = strNewSubject.Replace("'", "")
                txtSubject.Text = strNewSubject
                MyOptions.int128 = 1

            Else
                strHeaderA = txtHeaderA.Text
                strHeaderA = strHeaderA.Replace("'", "")
                txtHeaderA.Text = strHeaderA

                strHeaderB = txtHeaderB.Text
                strHeaderB = strHeaderB.Replace("'", "")
                txtHeaderB.Text = strHeaderB

                strHeaderC = txtHeaderC.Text
                strHeaderC = strHeaderC.Replace("'", "")
                txtHeaderC.Text = strHeaderC

                strNewSubject = txtSubject.Text
                strNewSubject = strNewSubject.Replace("'", "")
                txtSubject.Text = strNewSubject

                MyOptions.int128 = 0
            End If


            If cbReadOnceA.Checked = True Then
                MyOptions.intReadOnceA = 1
            Else
                MyOptions.intReadOnceA = 0
            End If
            If cbReadOnceB.Checked = True Then
                MyOptions.intReadOnceB = 1
            Else
                MyOptions.intReadOnceB = 0

            End If
            If cbReadOnceC.Checked = True Then
                MyOptions.intReadOnceC = 1
            Else
                MyOptions.intReadOnceC = 0
            End If

            ' Each destruct value that is already nonzero is replaced by the chosen timer length:
            ' index 29 gives 30 seconds. A zero value stays zero, so the combo only changes
            ' options that were already switched on.
            If intPostDestruct > 0 Then
                intPostDestruct = cbTimer.SelectedIndex + 1
            Else
                intPostDestruct = 0
            End If
            If intADWarning > 0 Then
                intADWarning = cbTimer.SelectedIndex + 1
            Else
                intADWarning = 0
            End If

            MyOptions.str128Key = strUnlock
            MyOptions.intFilesAttached = intFileAttach
            MyOptions.intPostDestruct = intPostDestruct
            MyOptions.intADWarning = intADWarning
            MyOptions.intNoForward = intNoForward
            ' Each section is sent twice, once as plain text in strHeaderA to C and once as RTF in
            ' the options.
            MyOptions.strHeaderARTF = txtHeaderA.Rtf.ToString
            MyOptions.strHeaderBRTF = txtHeaderB.Rtf.ToString
            MyOptions.strHeaderCRTF = txtHeaderC.Rtf.ToString
            ' View Once needs at least one attached file. intFileAttach does not change inside the
            ' loop, so this check fails on the first pass, before any SendMail call, and nothing
            ' has been sent when it exits.
            If cbViewOnce.Checked = True Then
                If MyOptions.intFilesAttached > 0 Then
                    MyOptions.intViewOnce = 1
                Else
                    MessageBox.Show("You have no files attached.  Please Attach a File or Deselect View Once Attachment.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    btnSend.Enabled = True
                    Exit Sub
                End If

            Else
                MyOptions.intViewOnce = 0
            End If

            Dim strPendingFile As String = ""
            Try
                ' SendMail returns the new message number, with 0 meaning failure. The first
                ' recipient's number becomes intMasterMsg, and each AssignAttachment call passes
                ' it, so every copy refers to one set of files. For example, if the first send
                ' returns 501 and the second 502, the second is assigned with master 501. A
                ' recipient counts as sent only if AssignAttachment returns True.
                If MyOptions.intFilesAttached > 0 Then
                    intMsgNum = myWebService.SendMail("<SERVICE_KEY>", strAcct, strUser, strPassword, lstSendTo.Items(inti).ToString.Substring(0, 10), txtMsgDate.Text, strNewSubject, strHeaderA, strHeaderB, strHeaderC, strMessage, intConfirmRec, MyOptions)

                    If intMsgNum = 0 Then
                        alSendFail.Add(lstSendTo.Items(inti))
                    Else
                        Dim rc As Boolean
                        If inti = 0 Then
                            intMasterMsg = intMsgNum
                            rc = myWebService.AssignAttachment("<SERVICE_KEY>", intMsgNum, lstSendTo.Items(inti).ToString.Substring(0, 10), strAcct, intMasterMsg)
                        Else
                            rc = myWebService.AssignAttachment("<SERVICE_KEY>", intMsgNum, lstSendTo.Items(inti).ToString.Substring(0, 10), strAcct, intMasterMsg)
                        End If


                        If rc = True Then
                            intSendOK = intSendOK + 1
                        Else
                            alSendFail.Add(lstSendTo.Items(inti))

                        End If

                    End If
                    ' Builds a manifest of the files to upload, with one line per recipient and
                    ' stored file: the message number padded to ten, the ten-character recipient
                    ' id, then the file path. It is written only on the first pass, to
                    ' PendingUploads\<master>.dll under the startup folder, and strPendingFile is
                    ' cleared after every pass.
                    If intFileAttach > 0 Then
                        Dim intRecipient As Integer
                        Dim intStoredFile As Integer
                        For intRecipient = 0 To lstSendTo.Items.Count - 1
                            For intStoredFile = 0 To alStoreFiles.Count - 1
                                strPendingFile = strPendingFile + (intMsgNum.ToString.PadRight(10) + lstSendTo.Items(intRecipient).ToString.Substring(0, 10) & alStoreFiles.Item(intStoredFile) & vbCrLf)
                            Next
                        Next
                        If inti = 0 Then
                            SaveTextToFile(strPendingFile, Application.StartupPath + "\PendingUploads\" + CStr(intMasterMsg) + ".dll", "")
                        End If

                    End If
                Else
                    Try
                        intMsgNum = myWebService.SendMail("<SERVICE_KEY>", strAcct, strUser, strPassword, lstSendTo.Items(inti).ToString.Substring(0, 10), txtMsgDate.Text, strNewSubject, strHeaderA, strHeaderB, strHeaderC, strMessage, intConfirmRec, MyOptions)
                        If intMsgNum = 0 Then
                            alSendFail.Add(lstSendTo.Items(inti))
                        Else
                            intSendOK = intSendOK + 1
                        End If

                    Catch ex As Exception
                        alSendFail.Add(lstSendTo.Items(inti))
                    End Try

                End If
            Catch ex As Exception
                Dim strError1 As String = ex.Message
                Dim intError1 As Integer = 1
            End Try

            strPendingFile = ""

        Next
        Dim cm As EmailMessage = New EmailMessage()
        Dim objAttachColl As AttachmentCollection = New AttachmentCollection()
        Dim objAddressColl As EmailAddressCollection = New EmailAddressCollection()
        Dim intCounter2 As Integer
        intCounter2 = 0
        Dim intRow As Integer
        Try
            ' Each external address gets its own SmtpClient built from the settings, with an HTML
            ' body. The body holds a notice with a time fifteen minutes from now, one link per
            ' lstFiles entry and the three sections. The label is refreshed by hand because this
            ' loop blocks the UI thread.
            For intRow = 0 To lstExternal.Items.Count - 1
                Dim clientSmtp As SmtpClient = New SmtpClient(My.Settings.SmtpServer, My.Settings.SmtpPort)
                Dim strContent As String = Nothing

                Dim strTextHeader As String = "This Email is Generated from SelbeRen Software. " + _
                                  " You are receiving this Email from a secure Email Account.  " + _
                                  "If you wish to reply to this Email, Please Click the Link Below." + _
                                  vbCrLf + vbCrLf + "Also, please note that the File Attachments are " + _
                                  "scanned at our server.  This means that the attachments will not " + _
                                  "be immediately available.  The Estimated Time that the Attachment " + _
                                  "Links will become operational is:  " & DateTime.Now.AddMinutes(15) & "<br><br>"
                lblExternal.Text = ("Sending Message to:  " + Trim(lstExternal.Items(intRow)) + "...Please Wait")
                lblExternal.Visible = True
                lblExternal.Dock = DockStyle.Fill
                lblExternal.Refresh()
                clientSmtp.UserName = My.Settings.SmtpUserName


                clientSmtp.Password = My.Settings.SmtpPassword
                clientSmtp.BodyFormat = BodyFormat.HTML

                ' The loop count comes from lstFiles but the names come from alStoreFiles at the
                ' same index, so alStoreFiles must hold at least as many entries as lstFiles.
                For intCounter2 = 0 To lstFiles.Items.Count - 1
                    Dim objFileInfo As IO.FileInfo = New IO.FileInfo(alStoreFiles.Item(intCounter2))
                    Dim objFSize As Long = (objFileInfo.Length / (1000))
                    strContent = strContent + "Attachment:  " + CStr(intCounter2 + 1) + ": <A href=" + Chr(34) + "http://" + My.Settings.FileServer + "/PendingUploads/" + objFileInfo.Name + Chr(34) + ">" + objFileInfo.Name + "</A><br>"
                Next
                clientSmtp.Subject = Trim(txtSubject.Text)
                clientSmtp.FromAddress = "DoNotReply@mailhost.example"
                clientSmtp.Body = strTextHeader + "<br><br>" + strContent + "<br><br>Section A:  " + txtHeaderA.Text + "<br><br>Section B:  " + txtHeaderB.Text + _
                "<br><br>Section C:  " + txtHeaderC.Text
                clientSmtp.ToAddress = lstExternal.Items(intRow)

                ' If Send throws, control jumps to the Catch with intRow still pointing at the
                ' failing address.
                clientSmtp.Send()

            Next
            lblExternal.Visible = False
        Catch ex As Exception
            Dim strError As String = ex.Message
            Dim intError As Integer = 1
            lblExternal.Visible = False
            ' The address it failed on and those after it were not sent.
            For intRow = intRow To lstExternal.Items.Count - 1
                alSendFail.Add(lstExternal.Items(intRow))
            Next
        End Try

        btnSend.Enabled = True


        ' Success needs every internal recipient counted as sent and nothing in alSendFail,
        ' including external addresses. Otherwise each failed entry is listed, and the user list
        ' is reloaded, which also clears lstSendTo.
        If intSendOK = lstSendTo.Items.Count And alSendFail.Count = 0 Then
            MessageBox.Show("Message Sent Sucessfully...", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim strSendFail As String = "Message Failed to the Following Recipients:  " + vbCrLf + vbCrLf
            Dim i As Integer
            For i = 0 To alSendFail.Count - 1
                strSendFail = strSendFail + (alSendFail(i) & vbCrLf)
            Next
            strSendFail = strSendFail + vbCrLf + vbCrLf + "Try Reducing the Text in the Message..."
            LoadUsers()
            MessageBox.Show(strSendFail, "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
        ' When intFormNumber is 1 or less, the status form is pinned to the top edge, 270 pixels
        ' in from the right of the primary screen. On a screen 1920 wide that puts it at X = 1650.
        If intFormNumber <= 1 Then
            Dim frmPoint As System.Drawing.Point = New System.Drawing.Point()
            Dim rctScreen As Rectangle = Screen.PrimaryScreen.Bounds
            frmPoint.X = rctScreen.Width - 270
            frmPoint.Y = 0
            frmStatus.Location = frmPoint
        End If
        ' The form always closes after a send, whatever the outcome, and this raises FormClosing,
        ' which restores the calling form and runs UpdateFolders.
        Me.Close()
    End Sub


End Class
End Namespace
