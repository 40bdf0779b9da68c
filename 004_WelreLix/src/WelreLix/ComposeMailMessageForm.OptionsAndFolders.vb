' Option check boxes restyle their paired gradient buttons and play an on or off sound: each sets
' the shared strPlayFile field, then starts playSound on a new thread. The attachment list keeps
' lstFiles and alStoreFiles as parallel lists at matching indices. Double-clicking an item either
' downloads the listed file from the file server, when intReply is 1, or removes that attachment.
' Closing the form applies the read-once, post-destruct, AD-warning and view-once flags and
' reports status to the wsEmail web service before closing or deleting. The folder handlers edit a
' two-level tvFolders tree, which UpdateFolders sends to the service node by node and
' RetrieveFolders rebuilds from the service's dataset.
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports wmp = WMPLib

Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

	#Region " FILE FUNCTIONS "

    ''' <summary>
    ''' Writes strData to FullPath, replacing any existing file, and returns True only when both the
    ''' write and the close finish; any exception ends in a False return.
    ''' </summary>
    Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByVal ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Dim objReader As System.IO.StreamWriter
        Try
            objReader = New System.IO.StreamWriter(FullPath)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.message
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' Reads the whole file as text. On any exception, such as a missing file or no access, it
    ''' returns Nothing and puts the exception message into the ByRef ErrInfo, so callers should
    ''' test the result for Nothing rather than for an empty string.
    ''' </summary>
    Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Dim strContents As String
        Dim objReader As StreamReader
        Try
            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch ex As Exception
            ErrInfo = ex.message
            Return Nothing
        End Try
    End Function

    #End Region

    #Region " COMBOBOX EVENTS "

    'Force to select an item in the combobox
    Private Sub cbUsers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUsers.Leave
        ' Typed text that matches no item leaves SelectedIndex at -1; setting it back to the first
        ' item means an item is always selected once focus leaves the box.
        If cbUsers.SelectedIndex < 0 Then
            cbUsers.SelectedIndex = 0
        End If
    End Sub

	#End Region

    #Region " CHECKBOX EVENTS "

    ''' <summary>
    ''' Checked gives a black-to-red gradient and unchecked gives a magenta-to-blue one; the option
    ''' handlers below use the same colour scheme.
    ''' </summary>
    Private Sub cb128_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb128.CheckedChanged
        If cb128.Checked = True Then
            btn128.StartColor = Color.Black
            btn128.EndColor = Color.Red
            btn128.ForeColor = Color.White
            ' playSound reads the shared strPlayFile field, so the path is set before the thread
            ' starts; starting the thread first could play the previous toggle's sound.
            strPlayFile = Application.StartupPath & "\Sounds\btn128On.mp3"
            ' A new thread for each toggle keeps playSound off the UI thread.
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btn128.StartColor = Color.Magenta
            btn128.EndColor = Color.Blue
            btn128.ForeColor = Color.White
            strPlayFile = Application.StartupPath & "\Sounds\btn128Off.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    ''' <summary>
    ''' Encrypts the three header boxes in place, using strText as the key, keeps the key in
    ''' strUnlock, and then locks the boxes.
    ''' </summary>
    Function Unlock(ByVal strText As String) As Boolean
        strUnlock = strText
        ' The length test runs first and counts the key before trimming. A blank key shorter than
        ' 8, such as three spaces, gets the error box; only a key of 8 or more spaces reaches the
        ' next branch, which clears and refocuses without a message.
        If strUnlock.Length < 8 Then
            MessageBox.Show("Decryption Key Must be 8 Letters or Numbers.  Please Try Again.", "SelbeRen Program Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            strUnlock = ""
            Me.txtDecrypt.Clear()
            Me.txtDecrypt.Focus()
            Exit Function
        ElseIf Trim(strUnlock) = "" Then
            Me.txtDecrypt.Clear()
            Me.txtDecrypt.Focus()
            Exit Function
        Else
            ' Each header is trimmed before encryption, but the key is used exactly as typed, so a
            ' leading or trailing space changes the key.
            Dim strEncryptA As String = Encrypt(Trim(Me.txtHeaderA.Text), strUnlock)
            Dim strEncryptB As String = Encrypt(Trim(Me.txtHeaderB.Text), strUnlock)
            Dim strEncryptC As String = Encrypt(Trim(Me.txtHeaderC.Text), strUnlock)
            Me.txtHeaderA.Text = strEncryptA
            Me.txtHeaderB.Text = strEncryptB
            Me.txtHeaderC.Text = strEncryptC
            ' The headers and key box become read-only after their text is replaced, so the
            ' encrypted text cannot be edited or encrypted again through these boxes.
            Me.txtHeaderA.ReadOnly = True
            Me.txtHeaderB.ReadOnly = True
            Me.txtHeaderC.ReadOnly = True
            Me.txtDecrypt.ReadOnly = True
        End If
    End Function

    ''' <summary>
    ''' For section A, the header text also turns red and the section label reports the choice. The
    ''' intReadOnceA flag that btnClose_Click checks is not changed here.
    ''' </summary>
    Private Sub cbReadOnceA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbReadOnceA.CheckedChanged
        If cbReadOnceA.Checked = True Then
            btnReadOnceA.StartColor = Color.Black
            txtHeaderA.ForeColor = Color.Red
            btnReadOnceA.EndColor = Color.Red
            btnReadOnceA.ForeColor = Color.White
            lblSectionA.Text = "Section A - Read Once Selected"
            strPlayFile = Application.StartupPath & "\Sounds\btnReadOnceAOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnReadOnceA.StartColor = Color.Magenta
            btnReadOnceA.EndColor = Color.Blue
            btnReadOnceA.ForeColor = Color.White
            txtHeaderA.ForeColor = Color.Black
            lblSectionA.Text = "Section A"
            strPlayFile = Application.StartupPath & "\Sounds\btnReadOnceAOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as section A, for txtHeaderB and lblSectionB.
    ''' </summary>
    Private Sub cbReadOnceB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbReadOnceB.CheckedChanged
        If cbReadOnceB.Checked = True Then
            btnReadOnceB.StartColor = Color.Black
            txtHeaderB.ForeColor = Color.Red
            btnReadOnceB.EndColor = Color.Red
            btnReadOnceB.ForeColor = Color.White
            lblSectionB.Text = "Section B - Read Once Selected"
            strPlayFile = Application.StartupPath & "\Sounds\btnReadOnceBOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnReadOnceB.StartColor = Color.Magenta
            btnReadOnceB.EndColor = Color.Blue
            btnReadOnceB.ForeColor = Color.White
            txtHeaderB.ForeColor = Color.Black
            lblSectionB.Text = "Section B"
            strPlayFile = Application.StartupPath & "\Sounds\btnReadOnceBOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as section A, for txtHeaderC and lblSectionC.
    ''' </summary>
    Private Sub cbReadOnceC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbReadOnceC.CheckedChanged
        If cbReadOnceC.Checked = True Then
            btnReadOnceC.StartColor = Color.Black
            txtHeaderC.ForeColor = Color.Red
            btnReadOnceC.EndColor = Color.Red
            btnReadOnceC.ForeColor = Color.White
            lblSectionC.Text = "Section C - Read Once Selected"
            strPlayFile = Application.StartupPath & "\Sounds\btnReadOnceCOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnReadOnceC.StartColor = Color.Magenta
            btnReadOnceC.EndColor = Color.Blue
            btnReadOnceC.ForeColor = Color.White
            txtHeaderC.ForeColor = Color.Black
            lblSectionC.Text = "Section C"
            strPlayFile = Application.StartupPath & "\Sounds\btnReadOnceCOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    ''' <summary>
    ''' Only the colours change: no sound plays, and ForeColor is set only in the checked branch.
    ''' </summary>
    Private Sub cbViewOnce_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbViewOnce.CheckedChanged
        If cbViewOnce.Checked = True Then
            btnViewOnceAttachment.StartColor = Color.Black
            btnViewOnceAttachment.EndColor = Color.Red
            btnViewOnceAttachment.ForeColor = Color.White
        Else
            btnViewOnceAttachment.StartColor = Color.Magenta
            btnViewOnceAttachment.EndColor = Color.Blue

        End If
    End Sub


    Private Sub cbPostDestruct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPostDestruct.CheckedChanged
        If cbPostDestruct.Checked = True Then
            btnPostDestruct.EndColor = Color.Red
            btnPostDestruct.StartColor = Color.Black
            strPlayFile = Application.StartupPath & "\Sounds\btnPostDestructOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnPostDestruct.StartColor = Color.Magenta
            btnPostDestruct.EndColor = Color.Blue
            strPlayFile = Application.StartupPath & "\Sounds\btnPostDestructOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    Private Sub cbNoPhoto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNoPhoto.CheckedChanged
        If cbNoPhoto.Checked = True Then
            btnNoPhoto.EndColor = Color.Red
            btnNoPhoto.StartColor = Color.Black
            strPlayFile = Application.StartupPath & "\Sounds\btnNoPhotoOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()


        Else
            btnNoPhoto.StartColor = Color.Magenta
            btnNoPhoto.EndColor = Color.Blue
            strPlayFile = Application.StartupPath & "\Sounds\btnNoPhotoOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    ''' <summary>
    ''' Plays the post-destruct sound files for its own on and off states.
    ''' </summary>
    Private Sub cbAdWarning_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAdWarning.CheckedChanged
        If cbAdWarning.Checked = True Then
            btnADWarning.EndColor = Color.Red
            btnADWarning.StartColor = Color.Black
            strPlayFile = Application.StartupPath & "\Sounds\btnPostDestructOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnADWarning.StartColor = Color.Magenta
            btnADWarning.EndColor = Color.Blue
            strPlayFile = Application.StartupPath & "\Sounds\btnPostDestructOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub


    Private Sub cbConfirmReceipt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbConfirmReceipt.CheckedChanged
        If cbConfirmReceipt.Checked = True Then
            btnConfirmReceipt.EndColor = Color.Red
            btnConfirmReceipt.StartColor = Color.Black
            strPlayFile = Application.StartupPath & "\Sounds\btnConfirmReceiptOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnConfirmReceipt.StartColor = Color.Magenta
            btnConfirmReceipt.EndColor = Color.Blue
            strPlayFile = Application.StartupPath & "\Sounds\btnConfirmReceiptOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    Private Sub cbNoForward_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNoForward.CheckedChanged
        If cbNoForward.Checked = True Then
            btnNoForward.EndColor = Color.Red
            btnNoForward.StartColor = Color.Black
            ' intNoForward holds the check state as 1 when checked and 0 when unchecked.
            intNoForward = 1
            strPlayFile = Application.StartupPath & "\Sounds\btnNoForwardOn.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        Else
            btnNoForward.StartColor = Color.Magenta
            btnNoForward.EndColor = Color.Blue
            intNoForward = 0
            strPlayFile = Application.StartupPath & "\Sounds\btnNoForwardOff.mp3"
            Dim thdSound As New Threading.Thread(AddressOf playSound)
            thdSound.Start()
        End If
    End Sub

    ''' <summary>
    ''' Changes colours only; no sound plays and no flag changes.
    ''' </summary>
    Private Sub cbDODDeletion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDODDeletion.CheckedChanged
        If cbDODDeletion.Checked = True Then
            btnDODDelete.EndColor = Color.Red
            btnDODDelete.StartColor = Color.Black
        Else
            btnDODDelete.StartColor = Color.Magenta
            btnDODDelete.EndColor = Color.Blue
        End If
    End Sub

    'Use to stop double click of listview item from constantly adding it
    Sub ListAddItem(ByVal lst As Control, ByVal sItem As String, ByVal strFullPath As String, ByVal CaseSense As Integer)
        Dim i As Integer = 0

        ' i starts at 0, so every item is scanned. An item counts as equal to sItem when InStr
        ' finds sItem in it and their lengths match, under the CaseSense compare mode: with 1
        ' (text compare) "A.TXT" blocks "a.txt", and with 0 (binary) both are added.
        For i = i To lstFiles.Items.Count - 1
            If InStr(1, lstFiles.Items(i), sItem, CaseSense) > 0 And _
               Len(lstFiles.Items(i)) = Len(sItem) Then
                Exit Sub
            End If
        Next i
        ' The limit is checked after the duplicate test, so re-adding an existing name at 10 items
        ' exits silently, while a new 11th name gets the error.
        If lstFiles.Items.Count >= 10 Then
            MessageBox.Show("You cannot have more than 10 Attachments per Email.", "SelbeRen Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The display name and the full path go in at the same index in lstFiles and alStoreFiles.
        ' The removal branch of lstFiles_DoubleClick relies on that pairing, and intFileAttach
        ' counts the pairs.
        lstFiles.Items.Add(sItem)
        alStoreFiles.Add(strFullPath)
        intFileAttach += 1
    End Sub

    ''' <summary>
    ''' Downloads strSelectedFile into the first path chosen in SaveFileDialog1; the caller must set
    ''' both first.
    ''' </summary>
    Private Sub DownloadFile()
        Try
            Dim strPath As String
            Dim request As New System.Net.WebClient
            ' Builds an http URL from the FileServer setting and the escaped file name; for
            ' example, "my file.txt" becomes ".../PendingUploads/my%20file.txt".
            strPath = "http://" & My.Settings.FileServer & "/PendingUploads/" & Uri.EscapeDataString(Trim(strSelectedFile))
            ' The target path is the one chosen in the dialog.
            request.DownloadFile(Trim(strPath), Trim(SaveFileDialog1.FileNames(0)))
            MessageBox.Show(strSelectedFile & " has been downloaded successfully to:  " & SaveFileDialog1.FileNames(0), "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' The exception text is kept only in a local variable, and the user sees the same
            ' generic message whatever the cause.
            Dim strError As String = ex.Message
            MessageBox.Show("Unable to Download File.  Please contact Sender and have them resend....", "SelbeRen Program Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lstFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFiles.DoubleClick
        ' When intReply is 1, a double-click downloads the selected file; otherwise it removes the
        ' selected attachment.
        If intReply = 1 Then
            If lstFiles.SelectedIndex < 0 Then Exit Sub
            Dim intResponse As DialogResult
            ' The dialog opens with the listed name as its suggested file name.
            SaveFileDialog1.FileName = lstFiles.Items(lstFiles.SelectedIndex)
            intResponse = SaveFileDialog1.ShowDialog()
            If intResponse = Windows.Forms.DialogResult.OK Then
                ' strSelectedFile must be set before DownloadFile runs, because it reads it rather
                ' than taking an argument. It runs here: Mono shows no message box from a worker thread.
                strSelectedFile = Trim(lstFiles.Items(lstFiles.SelectedIndex))
                DownloadFile()
            End If
            ' A cancelled dialog leaves a view-once file in the list, still to be downloaded.
            If intViewOnce = 1 And intResponse = Windows.Forms.DialogResult.OK Then
                ' SelectedIndex still points at the downloaded item here, because DownloadFile
                ' does not touch the list.
                lstFiles.Items.RemoveAt(lstFiles.SelectedIndex)
            End If
        Else
            If lstFiles.SelectedIndex < 0 Then Exit Sub
            If lstFiles.Items.Count = 0 Then Exit Sub
            ' alStoreFiles must lose its entry before the list item does, because removing the
            ' list item changes SelectedIndex; the reverse order would remove the wrong path or
            ' fail.
            alStoreFiles.RemoveAt(lstFiles.SelectedIndex)
            intFileAttach = intFileAttach - 1
            lstFiles.Items.RemoveAt(lstFiles.SelectedIndex)
            ' Removing the last attachment unchecks cbAttach.
            If intFileAttach = 0 Then
                cbAttach.Checked = False
            End If
        End If
    End Sub

    #End Region

    #Region " CLOSE FORM "


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' When intFormNumber is 1 or less, frmStatus moves to the top of the primary screen, 270
        ' pixels in from its right edge; for example, X is 1650 on a screen 1920 pixels wide.
        If intFormNumber <= 1 Then
            Dim cntrFrm As New Point
            cntrFrm.X = Screen.PrimaryScreen.Bounds.Width - 270
            cntrFrm.Y = 0
            frmStatus.Location = cntrFrm
        End If
        ' clearText records whether any read-once header was cleared, so updatemessage runs once
        ' rather than once per section.
        Dim clearText As Integer = 0
        If intReadOnceA = 1 Then
            txtHeaderA.Clear()
            clearText = 1
        End If
        If intReadOnceB = 1 Then
            txtHeaderB.Clear()
            clearText = 1
        End If

        If intReadOnceC = 1 Then
            txtHeaderC.Clear()
            clearText = 1
        End If

        If clearText = 1 Then
            Me.updatemessage()
        End If

        ' Post-destruct reports status 3 for intMsgID to the web service before the delete below,
        ' without checking the Boolean result, and sets intViewOnce to 0 before btnDelete runs.
        If intPostDestruct > 0 Then
            Dim wsDORLAZA As New wsEmail.DORLAZAWebService
            Dim bUpdate As Boolean = wsDORLAZA.SetMsgStatus("SERVICE_KEY_PLACEHOLDER", intMsgID, 3)
            intViewOnce = 0
        End If

        ' AD warning is checked before post-destruct. Either one hands the close to btnDelete and
        ' leaves this handler, so the view-once step and Me.Close below are skipped.
        If intADWarning > 0 Then
            btnDelete.PerformClick()
            Exit Sub
        End If

        If intPostDestruct > 0 Then
            btnDelete.PerformClick()
            Exit Sub
        End If


        ' With view-once files still listed, any answer but Yes keeps the form open; Yes continues
        ' to the service call.
        If intViewOnce = 1 Then
            If lstFiles.Items.Count > 0 Then
                'View Once - Delete All Unopened Files after Email is Closed
                Dim IntReturn As DialogResult = MessageBox.Show("If you close this message without downloading the remaining files, you will no longer be able to do so.  Do you wish to continue?", _
                "SelbeRen Program Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Select Case IntReturn
                    Case Windows.Forms.DialogResult.Yes
                    Case Else
                        Exit Sub
                End Select
            End If
            ' The files are gone once the message was opened and closed, whether or not any were left.
            Dim wsDORLAZA As New wsEmail.DORLAZAWebService
            ' The UpdateFileCount result only chooses between two empty branches, so the form
            ' closes whether or not the service reports success.
            Dim bContinue As Boolean = (wsDORLAZA.UpdateFileCount("SERVICE_KEY_PLACEHOLDER", intMsgID))
            If bContinue = True Then
                'Existing Files have been Deleted
            Else
                'Files Could not be Deleted
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-enables and shows frmPassed however this form's close was started. Any exception, for
    ''' example when frmPassed is Nothing, is swallowed so the close is never blocked.
    ''' </summary>
    Private Sub ComposeMailMessageForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            frmPassed.Enabled = True
            frmPassed.Show()
        Catch ex As Exception
        End Try
    End Sub

    #End Region

    #Region " FOLDER MANAGEMENT "

    Private Sub btnAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click
        Dim strFolder As String = InputBox("Enter Folder Name:", "SelbeRen Input.")
        ' Only root folder names are compared, with both sides trimmed, so " Work" is refused when
        ' "Work" exists; the new folder is added with the name exactly as typed.
        If Trim(strFolder) = "" Then
            Exit Sub
        Else
            For i As Integer = 0 To tvFolders.GetNodeCount(False) - 1
                If Trim(strFolder) = Trim(tvFolders.Nodes(i).Text) Then
                    MessageBox.Show("Folder Already Exists!!!", "SelbeRen Program Message", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next
            tvFolders.Nodes.Add(strFolder)
        End If
    End Sub

    Private Sub btnAddSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSub.Click
        Try
            ' With nothing selected, SelectedNode is Nothing and the outer Catch ends the handler
            ' silently.
            If tvFolders.SelectedNode.IsSelected = True Then
                Dim strFolder As String = InputBox("Enter Folder Name:", "SelbeRen Input.")
                If Trim(strFolder) = "" Then
                    Exit Sub
                Else
                    ' GetNodeCount(True) includes descendants, but Nodes(i) indexes only roots, so
                    ' indices past the last root throw and the inner Catch skips them; in effect
                    ' the name is checked against root folders only.
                    For i As Integer = 0 To tvFolders.GetNodeCount(True) - 1
                        Try
                            If Trim(strFolder) = Trim(tvFolders.Nodes(i).Text) Then
                                MessageBox.Show("Folder Already Exists!!!", "SelbeRen Program Message", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        Catch
                        End Try
                    Next
                    Try
                        ' Folders are kept two levels deep: with a sub-folder selected the new one goes
                        ' beside it, under the same root folder.
                        Dim ndRoot As TreeNode = tvFolders.SelectedNode
                        If Not ndRoot.Parent Is Nothing Then ndRoot = ndRoot.Parent
                        ndRoot.Nodes.Add(strFolder)
                    Catch
                    End Try

                End If
            Else

                Exit Sub
            End If
        Catch
        End Try
    End Sub

    Private Sub btnRemoveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFolder.Click
        Try
            If tvFolders.SelectedNode.IsSelected = True Then
                ' The root folder of the selection is removed, as Add Sub adds to it. A folder with
                ' any descendants cannot be removed here.
                Dim ndRoot As TreeNode = tvFolders.SelectedNode
                If Not ndRoot.Parent Is Nothing Then ndRoot = ndRoot.Parent
                ' Because ndRoot is a root, selecting one of its sub-folders always gives a count
                ' of at least 1 and is refused; only a root with no sub-folders is removed.
                If ndRoot.GetNodeCount(True) > 0 Then
                    MessageBox.Show("Unable to Delete Folder.  You must first remove all Sub Folders.", "SelbeRen Program Message", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ndRoot.Remove()
            Else
                Exit Sub
            End If
        Catch
        End Try
    End Sub

    Private Sub btnRemoveSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSub.Click
        Try

            ' A root node has no Parent, so reading its Text throws and the Catch leaves roots in
            ' place. Only sub-folders are removed, and not one whose parent's text is blank.
            Dim strFolder As String = tvFolders.SelectedNode.Parent.Text
            If Trim(strFolder) = "" Then
                Exit Sub
            Else
                tvFolders.SelectedNode.Remove()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sends the whole tree to the service with one call per node: all roots first, then each
    ''' root's children. A single udFolders object is reused, with its fields overwritten before
    ''' each call, and per-node errors are swallowed so the remaining nodes are still sent.
    ''' </summary>
    Function UpdateFolders() As Integer
        Dim wsDORLAZA As New wsEmail.DORLAZAWebService
        Dim udFolders As New wsEmail.Folders
        ' intCount is the last root index, not the root count. A tree with no root takes the mode 2
        ' branch with an empty Folders object.
        Dim intCount As Integer = tvFolders.GetNodeCount(False) - 1
        If intCount < 0 Then
            Dim dsResult As DataSet = _
            wsDORLAZA.UpdateFolders("SERVICE_KEY_PLACEHOLDER", strAcct, strUser, udFolders, 2)
        Else
            'add parent to database
            For j As Integer = 0 To intCount
                Try
                    udFolders.intLocation = 0
                    udFolders.strParentFolder = tvFolders.Nodes(j).Text
                    udFolders.strFolderName = tvFolders.Nodes(j).Text
                    Dim dsResult As DataSet
                    ' The first root is sent with mode 0 and the rest with mode 1. For example,
                    ' roots Inbox and Work, with Clients under Work, give the calls (Inbox, Inbox,
                    ' location 0, mode 0), then (Work, Work, location 0, mode 1), then (Work,
                    ' Clients, location 1, mode 1).
                    If j = 0 Then
                        dsResult = _
                        wsDORLAZA.UpdateFolders("SERVICE_KEY_PLACEHOLDER", strAcct, strUser, udFolders, 0)
                    Else
                        dsResult = _
                        wsDORLAZA.UpdateFolders("SERVICE_KEY_PLACEHOLDER", strAcct, strUser, udFolders, 1)
                    End If
                Catch
                End Try
            Next

            For j As Integer = 0 To intCount
                ' Every child of each root is sent.
                For Each ndSub As TreeNode In tvFolders.Nodes(j).Nodes
                    Try
                        ' Children with empty text are not sent.
                        If ndSub.Text <> "" Then
                            udFolders.intLocation = 1
                            udFolders.strParentFolder = ndSub.Parent.Text
                            udFolders.strFolderName = ndSub.Text
                            Dim dsResult As DataSet = wsDORLAZA.UpdateFolders("SERVICE_KEY_PLACEHOLDER", strAcct, strUser, udFolders, 1)

                        End If
                    Catch
                    End Try
                Next

            Next
        End If

    End Function

    ''' <summary>
    ''' Fetches the folder dataset, binds it to dgFolders and reads the cells back through the grid
    ''' by row and column; the new nodes are added to whatever tvFolders already holds.
    ''' </summary>
    Function RetrieveFolders() As Integer
        Dim wsDORLAZA As New wsEmail.DORLAZAWebService
        Dim i As Integer = 0
        dFolders = wsDORLAZA.RetrieveFolders("SERVICE_KEY_PLACEHOLDER", strAcct, strUser)
        dgFolders.DataSource = dFolders
        dgFolders.DataMember = "Folders"
        Dim ndParent As New TreeNode
        ' The loop has no row count. It moves down the rows until reading past the last row
        ' throws, and the Catch then sets i to -1 to stop.
        While i >= 0
            Try

                ' A row whose third column is 0 becomes a root named by its first column; any
                ' other row is a sub-folder whose second column names its parent.
                If dgFolders(i, 2) = 0 Then
                    tvFolders.Nodes.Add(dgFolders(i, 0))
                Else
                    ndParent.Text = dgFolders(i, 1)
                    ' The parent is searched for among the roots already added, so a sub-folder
                    ' row that comes before its parent's row is dropped. j runs to the table's row
                    ' count rather than the root count, and the inner Catch skips indices past the
                    ' last root. A sub-folder goes under every root with a matching name.
                    For j As Integer = 0 To dFolders.Tables(0).Rows.Count - 1
                        Try
                            If tvFolders.Nodes(j).Text = ndParent.Text Then
                                tvFolders.Nodes(j).Nodes.Add(dgFolders(i, 0))
                            End If
                        Catch

                        End Try
                    Next
                End If

                i += 1
            Catch ex As Exception
                Dim strMessage As String = ex.Message
                i = -1
            End Try
        End While
    End Function

    #End Region

	End Class
End Namespace
