Namespace WelreLix
''' <summary>
''' Lists mailbox rows from the mail web service in a checked list, and opens read, reply and
''' forward forms for the rows the user picks. Every handler treats list index i as row i of
''' DataGrid1. DataGrid1 stays bound to the last DataSet loaded by loadmail, so only loadmail may
''' fill the list, and it must do so in grid row order.
''' </summary>
Public Class MailInbox
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form this inbox hands control back to: MailInbox_Closed re-enables and shows it, and
    ''' FormClosing reads its Name, so callers set it before the inbox closes.
    ''' </summary>
    Public frmPassed As Form
    ''' <summary>
    ''' Starts as a blank Form, so the location updates in the closing and open-form paths always
    ''' have an object. Callers may replace it, and the same instance is passed to every read, reply
    ''' and forward form.
    ''' </summary>
    Public frmStatus As New Form
    Public strAcct As String
    Public strUser As String
    Public strPassword As String
    Public strCompanyID As String
    Public strUnlock As String
    ''' <summary>
    ''' Chooses the loadmail branch. 0 loads the mailbox through RetrieveMail and keeps checks
    ''' across reloads. 1 loads through RetrieveUnread, shows column 2 in place of column 1 and
    ''' relabels the header "To". Any other value leaves all four lists empty after the clear.
    ''' </summary>
    Public intType As Integer
    Public intFirstLoad As Integer = 0
    Public intKeepNew As Integer
    ''' <summary>
    ''' Shown on close only when frmPassed is named "StatusForm".
    ''' </summary>
    Public frmPassed2 As Form
    ''' <summary>
    ''' Parks the status form at the top of the primary screen, 270 pixels left of its right edge,
    ''' before the inbox goes away.
    ''' </summary>
    Private Sub MailInbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim pmlocation As New Point()
        pmlocation.X = (Screen.PrimaryScreen.Bounds.Width - 270)
        pmlocation.Y = 0
        frmStatus.Location = pmlocation
        If frmPassed.Name = "StatusForm" Then
            frmPassed2.Show()
        End If
    End Sub

    ''' <summary>
    ''' The list is filled once here; later refreshes come from the timer, the update button, a
    ''' successful delete and re-enabling the form.
    ''' </summary>
    Private Sub MailInbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        loadmail()

    End Sub
    ''' <summary>
    ''' Reloads the four parallel lists from the web service and rebinds the grid to the new DataSet
    ''' each time.
    ''' </summary>
    Function loadmail() As Integer
        ' Designate, instantiate and identify Web Service
        Dim arlPublicView As New ArrayList
        Dim i, y As Integer
        Dim ds As New DataSet
        Dim wsemail As New wsEmail.DORLAZAWebService
        Dim Status As String
        Dim n, x As Integer
        Dim test, Permission, subject As String
        Dim intPermission As Integer
        ' Captures the message IDs (grid column 0) of checked lines before the lists are cleared.
        ' This step reads the old grid rows, so it must run before the rebinding below, letting
        ' the checks be restored after the new data arrives.
        For i = 0 To lstFrom.Items.Count - 1
            If lstFrom.GetItemCheckState(i) = CheckState.Checked Then
                arlPublicView.Add(DataGrid1.Item(i, 0))
            End If
        Next
        lstFrom.Items.Clear()
        lstSubject.Items.Clear()
        lstReceived.Items.Clear()
        lstStatus.Items.Clear()

        If intType = 0 Then
            ds = (wsemail.RetrieveMail("YOUR_SERVICE_KEY", strAcct, strUser, 0))
            ' Walks backwards so that RemoveAt does not shift rows still to be visited. Rows whose
            ' status column 4 is above 1 are dropped before binding, which includes the 3 that
            ' btnDelete sets, so those rows never reach the list.
            For y = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                If ds.Tables(0).Rows(y)(4) > 1 Then ds.Tables(0).Rows.RemoveAt(y)
            Next
            ' Binding to the "GetMail" table makes DataGrid1.Item(row, column) read the filtered
            ' rows; every later lookup by list index depends on this binding.
            DataGrid1.DataSource = ds
            DataGrid1.DataMember = "GetMail"

            For y = 0 To ds.Tables(0).Rows.Count - 1
                ' Status column 4 maps 0 to New and 1 to Read; any other value is labelled
                ' Deleted, and such rows are not listed.
                Status = DataGrid1.Item(y, 4)
                Select Case Status
                    Case 0
                        Permission = "New"
                    Case 1
                        Permission = "Read"
                    Case Else
                        Permission = "Deleted"
                End Select
                x = 0

                ' The subject is cut to 42 characters first. The "Read Once - " prefix (12
                ' characters) is then added at most once, with x recording that it was, when any
                ' of flag columns 14, 15 or 16 equals 1, and the result is cut to 42 again.
                ' Example: a 50-character subject becomes 42, then 54 with the prefix, then 42, so
                ' the last 12 of the kept characters are lost.
                If DataGrid1.Item(y, 5).ToString.Length < 42 Then
                    subject = DataGrid1.Item(y, 5)
                Else
                    subject = DataGrid1.Item(y, 5).ToString.Substring(0, 42)
                End If
                If DataGrid1.Item(y, 14) = 1 Then
                    subject = "Read Once - " & subject
                    x = 1
                End If
                If DataGrid1.Item(y, 15) = 1 Then
                    If x = 0 Then
                        subject = "Read Once - " & subject
                        x = 1
                    End If
                End If
                If DataGrid1.Item(y, 16) = 1 Then
                    If x = 0 Then
                        subject = "Read Once - " & subject
                        x = 1
                    End If
                End If
                If subject.Length > 42 Then
                    subject = subject.Substring(0, 42)
                End If
                ' A row flagged 1 in column 12 shows "Encrypted Email" in place of its subject,
                ' whether or not the prefix was added.
                If DataGrid1.Item(y, 12) = 1 Then
                    subject = "Encrypted Email"
                End If

                If Permission = "Deleted" Then
                Else
                    ' Builds a fixed-width line: sender padded to 15, subject to 44, date column 7
                    ' to 25, then the status word. Reply and ReadMail take the first 10 characters
                    ' as the sender, and the Read marking replaces the last four characters, so
                    ' these widths and the status at the end must stay.
                    lstFrom.Items.Add(DataGrid1.Item(y, 1).ToString.PadRight(15) & subject.PadRight(44) & DataGrid1.Item(y, 7).ToString.PadRight(25) & Permission)
                    ' lstSubject, lstReceived and lstStatus stay index-aligned with lstFrom.
                    ' lstStatus is what the read paths consult to decide whether a return receipt
                    ' is still due.
                    lstSubject.Items.Add(DataGrid1.Item(y, 5))
                    lstReceived.Items.Add(DataGrid1.Item(y, 6))
                    lstStatus.Items.Add(Permission)
                End If

            Next
            ' Re-checks each new line whose grid message ID equals one captured before the clear,
            ' so a timer refresh keeps the user's selection; captured IDs no longer present match
            ' nothing. Only this branch restores checks.
            For n = 0 To arlPublicView.Count - 1
                For i = 0 To lstFrom.Items.Count - 1
                    test = arlPublicView.Item(n)
                    Permission = DataGrid1.Item(i, 0)
                    If DataGrid1.Item(i, 0) = arlPublicView.Item(n) Then
                        lstFrom.SetItemChecked(i, True)
                    End If
                Next
            Next
            If ds.Tables.Count = 0 Then
            Else
            End If
        ElseIf intType = 1 Then
            ' Same filter, bind and format steps as the mailbox branch, run against the "Unread"
            ' table, without restoring earlier checks.
            ds = (wsemail.RetrieveUnread("YOUR_SERVICE_KEY", strAcct, strUser, 0))
            For y = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                If ds.Tables(0).Rows(y)(4) > 1 Then ds.Tables(0).Rows.RemoveAt(y)
            Next
            DataGrid1.DataSource = ds
            DataGrid1.DataMember = "Unread"

            For y = 0 To ds.Tables(0).Rows.Count - 1
                Status = DataGrid1.Item(y, 4)
                Select Case Status
                    Case 0
                        Permission = "New"
                    Case 1
                        Permission = "Read"
                    Case Else
                        Permission = "Deleted"
                End Select
                intPermission = 0

                If DataGrid1.Item(y, 5).ToString.Length < 42 Then
                    subject = DataGrid1.Item(y, 5)
                Else
                    subject = DataGrid1.Item(y, 5).ToString.Substring(0, 42)
                End If
                If DataGrid1.Item(y, 14) = 1 Then
                    subject = "Read Once - " & subject
                    intPermission = 1
                End If
                If DataGrid1.Item(y, 15) = 1 Then
                    If intPermission = 0 Then
                        subject = "Read Once - " & subject
                        intPermission = 1
                    End If
                End If
                If DataGrid1.Item(y, 16) = 1 Then
                    If intPermission = 0 Then
                        subject = "Read Once - " & subject
                        intPermission = 1
                    End If
                End If
                If subject.Length > 42 Then
                    subject = subject.Substring(0, 42)
                End If
                If DataGrid1.Item(y, 12) = 1 Then
                    subject = "Encrypted Email"
                End If

                If Permission = "Deleted" Then
                Else
                    ' This view shows column 2 in the first 15 characters and relabels the header
                    ' "To".
                    lstFrom.Items.Add(DataGrid1.Item(y, 2).ToString.PadRight(15) & subject.PadRight(44) & DataGrid1.Item(y, 7).ToString.PadRight(25) & Permission)
                    Label1.Text = "To"
                    lstSubject.Items.Add(DataGrid1.Item(y, 5))
                    lstReceived.Items.Add(DataGrid1.Item(y, 6))
                    lstStatus.Items.Add(Permission)
                End If
            Next
        End If




    End Function
    ''' <summary>
    ''' Closing always hands control back to frmPassed, which is re-enabled and shown.
    ''' </summary>
    Private Sub MailInbox_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        frmPassed.Enabled = True
        frmPassed.Show()

    End Sub
    ''' <summary>
    ''' Opens one read form per checked line, numbering them 1, 2, 3 in list order; intError only
    ''' counts how many were opened, so zero means nothing was checked.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim intFormNumber As Integer = 1
        Dim intError As Integer
        Dim wsemail As New wsEmail.DORLAZAWebService
        Dim i As Integer
        intError = 0
        For i = 0 To lstFrom.Items.Count - 1

            If lstFrom.GetItemCheckState(i) = CheckState.Checked Then
                ReadMail(i, intFormNumber)
                intFormNumber = intFormNumber + 1
                intError = intError + 1
            End If
        Next
        If intError = 0 Then
            MessageBox.Show("You must check at least one Email!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Sets status 3 for each checked message. On the first service failure it stops with an error,
    ''' leaving earlier messages already changed and the list not reloaded. After success, the
    ''' reload drops the changed rows because their status is above 1.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim i, intError As Integer
        Dim rc As Boolean
        Dim wsemail As New wsEmail.DORLAZAWebService
        For i = 0 To lstFrom.Items.Count - 1
            If lstFrom.GetItemCheckState(i) = CheckState.Checked Then
                ' List index i doubles as the grid row that supplies the message ID.
                rc = wsemail.SetMsgStatus("YOUR_SERVICE_KEY", DataGrid1.Item(i, 0), 3)
                If rc = False Then
                    MessageBox.Show("Unable to Delete Messages at this time...", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    intError = intError + 1
                End If
            End If
        Next
        If intError = 0 Then
            MessageBox.Show("You must check at least one Email!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            MessageBox.Show("Deletion Successful!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            loadmail()

        End If


    End Sub

    ''' <summary>
    ''' Forwards exactly one checked message. It first counts checks and rejects zero or more than
    ''' one. It then refuses read-once (columns 14 to 16), post-destruct (column 20) and no-forward
    ''' (column 21) messages before any change is made.
    ''' </summary>
    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click
        Dim forwardform As ComposeMailMessageForm
        Dim intError, i, intCount, intStatusRead As Integer
        Dim rc As Boolean
        Dim pmLocation As Point
        Dim mailOptions As wsEmail.MailOptions
        Dim wsemail As New wsEmail.DORLAZAWebService
        intCount = 1
        For i = 0 To lstFrom.Items.Count - 1
            If lstFrom.GetItemCheckState(i) = CheckState.Checked Then
                intError = intError + 1
            End If
        Next
        If intError = 0 Then
            MessageBox.Show("You must check at least one Email!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            If intError > 1 Then
                MessageBox.Show("You can only Forward One Message at a Time!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                forwardform = New ComposeMailMessageForm
                For i = 0 To lstFrom.Items.Count - 1
                    If lstFrom.GetItemCheckState(i) = CheckState.Checked Then

                        If DataGrid1.Item(i, 14) = 1 Then
                            MessageBox.Show("You Cannot Forward a Read Once Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        If DataGrid1.Item(i, 15) = 1 Then
                            MessageBox.Show("You Cannot Forward a Read Once Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        If DataGrid1.Item(i, 16) = 1 Then
                            MessageBox.Show("You Cannot Forward a Read Once Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        If DataGrid1.Item(i, 20) > 0 Then
                            MessageBox.Show("You Cannot Forward a Post Destruct Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        If DataGrid1.Item(i, 21) > 0 Then
                            MessageBox.Show("You Cannot Forward this Email.  It is set for No Forward!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If


                        ' Encryption flag and key (columns 12 and 13) carry over to the forward
                        ' form.
                        If DataGrid1.Item(i, 12) = 1 Then
                            forwardform.cb128.Checked = True
                            forwardform.strUnlock = DataGrid1.Item(i, 13)
                        End If
                        If DataGrid1.Item(i, 14) = 1 Then
                            forwardform.cbReadOnceA.Checked = True
                        End If
                        If DataGrid1.Item(i, 15) = 1 Then
                            forwardform.cbReadOnceB.Checked = True
                        End If
                        If DataGrid1.Item(i, 16) = 1 Then
                            forwardform.cbReadOnceC.Checked = True
                        End If
                        ' Zeroes columns 17 and 19 of this row in the bound DataSet. These are the
                        ' columns ReadMail passes on as attached-file count and view-once, so
                        ' reopening this row before the next reload sees zeros.
                        DataGrid1.Item(i, 17) = 0
                        DataGrid1.Item(i, 19) = 0
                        forwardform.strAcct = strAcct
                        forwardform.strUser = strUser
                        forwardform.intReply = 3
                        forwardform.strAcct = strAcct
                        forwardform.strMessage = DataGrid1.Item(i, 6)
                        forwardform.strSubject = DataGrid1.Item(i, 5)
                        forwardform.txtHeaderA.Rtf = DataGrid1.Item(i, 22)
                        forwardform.txtHeaderB.Rtf = DataGrid1.Item(i, 23)
                        forwardform.txtHeaderC.Rtf = DataGrid1.Item(i, 24)
                        forwardform.txtHeaderA.Text = DataGrid1.Item(i, 9)
                        forwardform.txtHeaderB.Text = DataGrid1.Item(i, 10)
                        forwardform.txtHeaderC.Text = DataGrid1.Item(i, 11)
                        forwardform.strFrom = DataGrid1.Item(i, 1)
                        forwardform.txtSubject.Text = DataGrid1.Item(i, 5)
                        forwardform.strUser = strUser
                        forwardform.txtFrom.Text = strUser
                        forwardform.Text = "WelreLix (Forward Message)"
                        forwardform.intFormCount = intCount
                        forwardform.strMessageA = DataGrid1.Item(i, 9)
                        forwardform.strMessageB = DataGrid1.Item(i, 10)
                        forwardform.strMessageC = DataGrid1.Item(i, 11)
                        forwardform.dtMsgDate = DataGrid1.Item(i, 7)
                        forwardform.frmStatus = frmStatus
                        forwardform.strIDCompany = strCompanyID
                        forwardform.frmPassed = Me
                        intCount = intCount + 1
                        forwardform.frmPassed = Me
                        forwardform.intReply = 3
                        ' Disabling fires MailInbox_EnabledChanged, which already hides the inbox;
                        ' enabling it again later triggers a reload.
                        Me.Enabled = False
                        Me.Hide()

                        ' The status form is placed after Show, 13 pixels right of and 33 pixels
                        ' below the forward form's location.
                        forwardform.Show()
                        pmLocation = New Point()
                        pmLocation.X = forwardform.Location.X + 13
                        pmLocation.Y = forwardform.Location.Y + 33
                        frmStatus.Location = pmLocation


                        ' Column 3 equal to 1 requests a return receipt. The receipt goes to the
                        ' sender (column 1) only while lstStatus still says New, which is why
                        ' lstStatus is set to Read afterwards, so a second open in the same load
                        ' sends none.
                        intStatusRead = DataGrid1.Item(i, 3)
                        mailOptions = New wsEmail.MailOptions
                        mailOptions.int128 = 0
                        mailOptions.str128Key = ""
                        If intStatusRead = 1 Then
                            If Trim(lstStatus.Items(i)) = "New" Then
                                wsemail.SendMail("YOUR_SERVICE_KEY", strAcct, strUser, strPassword, DataGrid1.Item(i, 1), Date.Now, "Return Receipt Notification", "", "", "", "Message Dated: " & DataGrid1.Item(i, 7) & vbCrLf & "Subject:  " & DataGrid1.Item(i, 5) & vbCrLf & "Sent To:  " & strUser & vbCrLf & "has been read.", 0, mailOptions)
                            End If
                        End If
                        ' Statuses 3 and 1 are left as they are; any other value is set to 1 on
                        ' the service.
                        If DataGrid1.Item(i, 4) = 3 Then
                        Else
                            If DataGrid1.Item(i, 4) = 1 Then

                            Else
                                rc = wsemail.SetMsgStatus("YOUR_SERVICE_KEY", DataGrid1.Item(i, 0), 1)


                            End If
                        End If
                        lstStatus.Items(i) = "Read"
                        ' Drops the last four characters and appends " Read". For a New line whose
                        ' date is shorter than 25 characters, this swaps the final padding space
                        ' and "New" for " Read", keeping the date field 25 wide.
                        lstFrom.Items(i) = lstFrom.Items(i).ToString.Substring(0, lstFrom.Items(i).ToString.Length - 4) & " Read"
                    End If
                Next
            End If
        End If


    End Sub

    Private Sub btnReply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReply.Click
        Dim replyform As ComposeMailMessageForm
        Dim i, intError, intStatusRead As Integer
        Dim pmLocation As Point
        Dim rc As Boolean
        Dim wsemail As New wsEmail.DORLAZAWebService
        For i = 0 To lstFrom.Items.Count - 1
            If lstFrom.GetItemCheckState(i) = CheckState.Checked Then
                intError = intError + 1
            End If
        Next
        If intError = 0 Then
            MessageBox.Show("You must check at least one Email!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            If intError > 1 Then
                MessageBox.Show("You can only Reply to one Email at a time!!!", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                replyform = New ComposeMailMessageForm
                For i = 0 To lstFrom.Items.Count - 1
                    If lstFrom.GetItemCheckState(i) = CheckState.Checked Then

                        If DataGrid1.Item(i, 14) = 1 Then
                            MessageBox.Show("You Cannot Reply to a Read Once Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        If DataGrid1.Item(i, 15) = 1 Then
                            MessageBox.Show("You Cannot Reply to a Read Once Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        If DataGrid1.Item(i, 16) = 1 Then
                            MessageBox.Show("You Cannot Reply to A Read Once Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        If DataGrid1.Item(i, 20) > 0 Then
                            MessageBox.Show("You Cannot Reply to a Post Destruct Email!!!", "SelbeRen Program Message...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        replyform.strMessage = DataGrid1.Item(i, 6)
                        replyform.strSubject = DataGrid1.Item(i, 5)
                        replyform.txtHeaderB.Text = DataGrid1.Item(i, 6)
                        replyform.txtSubject.Text = DataGrid1.Item(i, 5)
                        replyform.strUser = strUser
                        replyform.strFrom = DataGrid1.Item(i, 1).ToString.ToLower
                        replyform.dtMsgDate = DataGrid1.Item(i, 7)
                        replyform.txtHeaderA.Rtf = DataGrid1.Item(i, 22)
                        replyform.txtHeaderB.Rtf = DataGrid1.Item(i, 23)
                        replyform.txtHeaderC.Rtf = DataGrid1.Item(i, 24)
                        replyform.strMessageA = DataGrid1.Item(i, 9)
                        replyform.strMessageB = DataGrid1.Item(i, 10)
                        replyform.strMessageC = DataGrid1.Item(i, 11)
                        ' Both strTo here and the sender in ReadMail come from the first 10
                        ' characters of the display line, which fall inside its 15-character
                        ' sender field; strFrom instead uses the full sender column lowercased.
                        replyform.strTo = lstFrom.Items(i).ToString.Substring(0, 10)
                        replyform.txtFrom.Text = strUser
                        replyform.strIDCompany = strCompanyID
                        replyform.Text = "WelreLix (Reply To Message)"
                        replyform.intReply = 2
                        replyform.btnAdd.Enabled = False
                        ' The receipt and status update happen before the reply form opens, under
                        ' the same rules as in forward.
                        intStatusRead = DataGrid1.Item(i, 3)
                        If intStatusRead = 1 Then
                            If Trim(lstStatus.Items(i)) = "New" Then
                                Dim mailOptions As New wsEmail.MailOptions
                                mailOptions.int128 = 0
                                mailOptions.str128Key = ""
                                wsemail.SendMail("YOUR_SERVICE_KEY", strAcct, strUser, strPassword, DataGrid1.Item(i, 1), Date.Now, "Return Receipt Notification", "", "", "", "Message Dated: " & DataGrid1.Item(i, 7) & vbCrLf & "Subject:  " & DataGrid1.Item(i, 5) & vbCrLf & "Sent To:  " & strUser & vbCrLf & "has been read.", 0, mailOptions)
                            End If
                        End If
                        If DataGrid1.Item(i, 4) = 3 Then
                        Else
                            If DataGrid1.Item(i, 4) = 1 Then

                            Else
                                rc = wsemail.SetMsgStatus("YOUR_SERVICE_KEY", DataGrid1.Item(i, 0), 1)


                            End If
                        End If
                        lstStatus.Items(i) = "Read"
                        lstFrom.Items(i) = lstFrom.Items(i).ToString.Substring(0, lstFrom.Items(i).ToString.Length - 4) & " Read"
                    End If
                Next
                ' The form swap runs after the loop, so the inbox is hidden only once the single
                ' checked row has been handled.
                replyform.strAcct = strAcct
                replyform.frmPassed = Me
                Me.Enabled = False
                Me.Hide()
                replyform.frmStatus = frmStatus
                replyform.Show()
                pmLocation = New Point()
                pmLocation.X = replyform.Location.X + 13
                pmLocation.Y = replyform.Location.Y + 33
                ' Same offset as the other open paths: 13 pixels right of and 33 pixels below the
                ' new form.
                frmStatus.Location = pmLocation

            End If
        End If
    End Sub

    ''' <summary>
    ''' Periodic reload; in the mailbox view, checks survive it through the ID capture in loadmail.
    ''' </summary>
    Private Sub timerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerRefresh.Tick
        loadmail()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        loadmail()
    End Sub

    Private Sub lstFrom_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFrom.DoubleClick
        Dim intFormNumber As Integer = 1
        ' With nothing selected, SelectedIndex is -1 and nothing opens; otherwise the selected
        ' line opens as form number 1.
        If lstFrom.SelectedIndex < 0 Then
            Exit Sub
        End If
        ReadMail(lstFrom.SelectedIndex, intFormNumber)
    End Sub
    ''' <summary>
    ''' Opens a compose form for grid row intIndex with its editing controls disabled, and copies
    ''' every per-message column into it. It then hides the inbox and records the read, both on the
    ''' service and in the local lists.
    ''' </summary>
    Function ReadMail(ByVal intIndex As Integer, ByVal intFormNumber As Integer) As Boolean
        Dim readEmail As New ComposeMailMessageForm
        Dim pmLocation As Point
        Dim rc As Boolean
        Dim wsemail As New wsEmail.DORLAZAWebService
        readEmail.int128 = DataGrid1.Item(intIndex, 12)
        readEmail.str128Key = DataGrid1.Item(intIndex, 13)
        readEmail.intReadOnceA = DataGrid1.Item(intIndex, 14)
        readEmail.intReadOnceB = DataGrid1.Item(intIndex, 15)
        readEmail.intReadOnceC = DataGrid1.Item(intIndex, 16)
        ' The current-time fields start from the same read-once columns 14 to 16 as the read-once
        ' fields.
        readEmail.intCurrentTimeA = DataGrid1.Item(intIndex, 14)
        readEmail.intCurrentTimeB = DataGrid1.Item(intIndex, 15)
        readEmail.intCurrentTimeC = DataGrid1.Item(intIndex, 16)
        readEmail.intAttachedFiles = DataGrid1.Item(intIndex, 17)
        readEmail.intViewOnce = DataGrid1.Item(intIndex, 19)
        readEmail.intPostDestruct = DataGrid1.Item(intIndex, 20)
        readEmail.intNoForward = DataGrid1.Item(intIndex, 21)
        readEmail.intADWarning = DataGrid1.Item(intIndex, 25)
        readEmail.strAcct = strAcct
        readEmail.strCompanyID = strCompanyID
        readEmail.strUser = strUser
        readEmail.txtHeaderA.Rtf = DataGrid1.Item(intIndex, 22)
        readEmail.txtHeaderB.Rtf = DataGrid1.Item(intIndex, 23)
        readEmail.txtHeaderC.Rtf = DataGrid1.Item(intIndex, 24)
        readEmail.strPassword = strPassword
        readEmail.strFrom = lstFrom.Items(intIndex).ToString.Substring(0, 10)
        readEmail.strSubject = DataGrid1.Item(intIndex, 5)
        readEmail.strMessage = DataGrid1.Item(intIndex, 6)
        readEmail.strReceived = DataGrid1.Item(intIndex, 7)
        readEmail.intMsgID = DataGrid1.Item(intIndex, 0)
        readEmail.intFormNumber = intFormNumber
        readEmail.strIDCompany = strCompanyID
        readEmail.strMsgID = DataGrid1.Item(intIndex, 0)
        readEmail.strMessageA = DataGrid1.Item(intIndex, 9)
        readEmail.strMessageB = DataGrid1.Item(intIndex, 10)
        readEmail.strMessageC = DataGrid1.Item(intIndex, 11)
        readEmail.intReply = 1
        ' intFormNumber is ByVal, so this increment only sets this form's intFormCount to one more
        ' than its number; btnRead keeps its own counter.
        intFormNumber = intFormNumber + 1
        readEmail.intFormCount = intFormNumber
        readEmail.frmPassed = Me
        readEmail.frmStatus = frmStatus
        readEmail.Text = "WelreLix (Read Message)"
        readEmail.tsHeaderA.Enabled = False
        readEmail.tsHeaderB.Enabled = False
        readEmail.tsHeaderC.Enabled = False
        readEmail.PanelButtons.Enabled = False

        Me.Enabled = False
        Me.Hide()

        ' Show comes before positioning frmStatus so the form's location is final; frmStatus is
        ' then raised above it.
        readEmail.Show()
        pmLocation = New Point()
        pmLocation.X = readEmail.Location.X + 13
        pmLocation.Y = readEmail.Location.Y + 33
        frmStatus.Location = pmLocation
        frmStatus.BringToFront()
        ' Unlike reply and forward, the receipt here also requires the status to be neither 3 nor
        ' 1, on top of column 3 being 1 and lstStatus still reading New.
        If DataGrid1.Item(intIndex, 4) = 3 Then
        Else
            If DataGrid1.Item(intIndex, 4) = 1 Then

            Else

                Dim intStatusRead As Integer = DataGrid1.Item(intIndex, 3)
                If intStatusRead = 1 Then
                    If Trim(lstStatus.Items(intIndex)) = "New" Then
                        Dim mailOptions As New wsEmail.MailOptions
                        mailOptions.int128 = 0
                        mailOptions.str128Key = ""
                        wsemail.SendMail("YOUR_SERVICE_KEY", strAcct, strUser, strPassword, DataGrid1.Item(intIndex, 1), Date.Now, "Return Receipt Notification", "", "", "", "Message Dated: " & DataGrid1.Item(intIndex, 7) & vbCrLf & "Subject:  " & DataGrid1.Item(intIndex, 5) & vbCrLf & "Sent To:  " & strUser & vbCrLf & "has been read.", 0, mailOptions)
                    End If
                End If
            End If
        End If

        ' Same status rule as reply and forward: only messages not already at 1 or 3 are set to 1
        ' on the service.
        If DataGrid1.Item(intIndex, 4) = 3 Then
        Else
            If DataGrid1.Item(intIndex, 4) = 1 Then

            Else
                rc = wsemail.SetMsgStatus("YOUR_SERVICE_KEY", DataGrid1.Item(intIndex, 0), 1)
            End If
        End If
        ' The local marking mirrors the service change without a reload, so any later open of this
        ' row in the same load sees Read and sends no second receipt.
        lstStatus.Items(intIndex) = "Read"
        lstFrom.Items(intIndex) = lstFrom.Items(intIndex).ToString.Substring(0, lstFrom.Items(intIndex).ToString.Length - 4) & " Read"
    End Function

    ''' <summary>
    ''' Read, reply and forward disable and hide the inbox before their forms appear. Whenever it is
    ''' enabled again, it reloads from the service before showing, so status changes made in the
    ''' meantime appear.
    ''' </summary>
    Private Sub MailInbox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled = True Then
            loadmail()
            Me.Show()
        Else
            Me.Hide()
        End If

    End Sub

    Private Sub lstFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFrom.SelectedIndexChanged

    End Sub
End Class
End Namespace
