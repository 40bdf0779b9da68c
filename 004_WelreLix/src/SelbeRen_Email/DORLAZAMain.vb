Imports System.Data
Namespace SelbeRen_Email
Public Class DORLAZAMain
    ''' <summary>
    ''' The session fields strAcct, strUser, strPassword and strVersion are public and must be set
    ''' before the form is shown, because Load reads them at once and every child form opened from
    ''' the menus gets copies of them.
    ''' </summary>
    Public strAcct As String
    Public strCompanyID As String
    Public strUser As String
    Public strPassword As String
    Public strVersion As String
    Public intNewMail As Integer
    ''' <summary>
    ''' Holds the last mail set from the service; both mail menus replace this reference with the
    ''' DataSet the service returns, so the Clear before each call only empties the previous set.
    ''' </summary>
    Public myDSMail As New DataSet
    Public intMaxUsers As Integer
    Public frmInbox As MailInbox
    Public frmCompose As ComposeMailMessageForm
    Public intNewMailCount As Integer
    ''' <summary>
    ''' A shared status window that must be assigned before the form loads: the close handler, the
    ''' mail menus and the password change all use it without a Nothing check, and it is
    ''' repositioned beside each child window that opens.
    ''' </summary>
    Public frmStatus As Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Closing this form also closes the status window, so frmStatus must still be a valid form at
    ''' this point or the close raises a NullReferenceException.
    ''' </summary>
    Private Sub DORLAZAMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.frmStatus.Close()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = strVersion
        Dim intNewMail As Integer
        Dim intInbox As Integer
        Dim i As Integer
        Dim dt As Int32
        Dim Mail As New wsEmail.DORLAZAWebService
        Dim ds As New DataSet

        Dim bmpLogo As System.Drawing.Bitmap
        Dim bmpLogo2 As System.Drawing.Bitmap
        Dim bmpLogo3 As System.Drawing.Bitmap
        ' Two specific account values choose a logo file and every other account gets the default;
        ' the first case and the default load the same file.
        Select Case strAcct
            Case "1111111111"
                bmpLogo3 = New System.Drawing.Bitmap(System.IO.File.OpenRead(Application.StartupPath & "\Pics\MasterLogo.jpg"))
                PictureBox1.Image = bmpLogo3
            Case "8002557787"
                bmpLogo2 = New System.Drawing.Bitmap(System.IO.File.OpenRead(Application.StartupPath & "\Pics\HomeLogo.gif"))
                PictureBox1.Image = bmpLogo2
            Case Else
                bmpLogo = New System.Drawing.Bitmap(System.IO.File.OpenRead(Application.StartupPath & "\Pics\MasterLogo.jpg"))
                PictureBox1.Image = bmpLogo
        End Select

        ' The last argument picks which count comes back, 0 for the new-mail figure and 1 for the
        ' inbox figure, as the label text shows; the timer repeats these same two calls.
        intNewMail = Mail.RetrieveMailBoxCounts("YOUR_SERVICE_KEY", Me.strAcct, Me.strUser, 0)
        intInbox = Mail.RetrieveMailBoxCounts("YOUR_SERVICE_KEY", Me.strAcct, Me.strUser, 1)
        Me.lblMail.Text = "New Mail:  " & intNewMail & "   Inbox Items:  " & intInbox
        Dim dsMaster As New DataSet
        dsMaster = Mail.RetrieveMasterAcct("YOUR_SERVICE_KEY", Me.strAcct, Me.strUser, Me.strPassword)
        ' DataGrid.Item(row, column) reads cells of the MasterAcct table, and every read below
        ' uses row 0, so the service must return at least one row with at least 15 columns or Load
        ' throws.
        Me.dgMaster.DataSource = dsMaster
        Me.dgMaster.DataMember = "MasterAcct"
        Me.lblCompanyName.Text = Me.dgMaster.Item(0, 1)
        Me.lblCompanyAddress.Text = Me.dgMaster.Item(0, 2)
        ' Joins three trimmed columns as "A, B.  C"; for example columns 3, 4 and 5 holding " X ",
        ' "Y" and "Z" give "X, Y.  Z".
        Me.lblCity.Text = Trim(Me.dgMaster.Item(0, 3)) & ", " & Trim(Me.dgMaster.Item(0, 4)) & ".  " & Trim(Me.dgMaster.Item(0, 5))
        Me.lblUserName.Text = Trim(Me.dgMaster.Item(0, 11)) & " is logged in..."
        Me.strCompanyID = Me.dgMaster.Item(0, 12)
        Me.Label1.Text = Chr(169) & " " & Me.Label1.Text
        dt = Me.dgMaster.Item(0, 13)
        ' Level 1 disables the admin menus and level 2 enables them; any other value leaves the
        ' menus and the label as the designer set them.
        Select Case dt
            Case 1
                Me.mnuForceField.Enabled = False
                Me.mnuUsers.Enabled = False
                Me.lblUserLevel.Text = "User Type:  Standard User"
            Case 2
                Me.mnuForceField.Enabled = True
                Me.mnuUsers.Enabled = True
                Me.lblUserLevel.Text = "User Type:  Administrator"
        End Select
        i = Me.dgMaster.Item(0, 14)
        ' Status 0, or any value not listed, lets Load go on; statuses 1 and 2 show a message and
        ' then End stops the whole process before the window appears.
        Select Case i
            Case 0
            Case 1
                MessageBox.Show("Your Account has been Disabled.  Please Contact Your Administrator.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End
            Case 2
                MessageBox.Show("Your Account has been Suspended.  Please Contact Your Administrator.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End
        End Select
        ' Builds the address from the company ID and user name; company "C1" with user "bob" gives
        ' "Email ID:  C1.bob.SelbeRen".
        Me.lblUserID.Text = "Email ID:  " & Trim(strCompanyID) & "." & Trim(Me.strUser) & ".SelbeRen"
        ' Stored so the max-users menu can show it and the user-management forms receive it.
        Me.intMaxUsers = Me.dgMaster.Item(0, 9)
    End Sub

    ''' <summary>
    ''' Each tick makes a new service proxy and refreshes both counts the same way Load does; Load
    ''' shows the first counts before the timer fires.
    ''' </summary>
    Private Sub timerCheckMail_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCheckMail.Tick
        Dim intInbox As Integer
        Dim intNewMail As Integer
        Dim Mail As New wsEmail.DORLAZAWebService
        intNewMail = Mail.RetrieveMailBoxCounts("YOUR_SERVICE_KEY", Me.strAcct, Me.strUser, 0)
        intInbox = Mail.RetrieveMailBoxCounts("YOUR_SERVICE_KEY", Me.strAcct, Me.strUser, 1)
        Me.lblMail.Text = "New Mail:  " & intNewMail & "   Inbox Items:  " & intInbox
    End Sub

    Private Sub dgMaster_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgMaster.Navigate

    End Sub

    Private Sub mnuCheckMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckMail.Click
        Dim Mail As wsEmail.DORLAZAWebService
        Dim frmInbox As MailInbox
        Dim ptInbox As New Point
        Dim ptStatus As New Point
        ' Opens an inbox only while the frmInbox field is Nothing; the inbox opened here is held
        ' in a local variable of the same name.
        If Me.frmInbox Is Nothing Then
            ' The menu stays disabled while the service call runs, so repeated clicks cannot start
            ' a second fetch, and it is enabled again after either branch.
            Me.mnuCheckMail.Enabled = False
            Mail = New wsEmail.DORLAZAWebService

            myDSMail.Clear()
            myDSMail = Mail.RetrieveMail("YOUR_SERVICE_KEY", strAcct, Me.strUser, 0)
            ' A returned DataSet with no tables is taken to mean there is no new mail.
            If myDSMail.Tables.Count = 0 Then
                MessageBox.Show("You have no New Messages!", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                frmInbox = New MailInbox()

                frmInbox.strAcct = Me.strAcct
                frmInbox.strUser = Me.strUser
                frmInbox.strPassword = Me.strPassword
                frmInbox.strCompanyID = Me.strCompanyID
                frmInbox.frmPassed = Me
                frmInbox.frmStatus = Me.frmStatus
                frmInbox.Show()
                ptInbox = frmInbox.Location
                ' Centres the status window horizontally along the inbox's top edge; with the
                ' inbox at X 100 and 600 wide and the status window 200 wide, X becomes 100 + (600
                ' - 200) / 2 = 300.
                ptStatus.X = ptInbox.X + (frmInbox.Width - Me.frmStatus.Width) / 2
                ptStatus.Y = ptInbox.Y
                Me.frmStatus.Location = ptStatus
                ' Disabling also raises EnabledChanged, which hides the form; setting Enabled back
                ' to True shows it again through that same handler.
                Me.Enabled = False
                Me.Hide()
            End If
            Me.mnuCheckMail.Enabled = True
        End If

    End Sub

    Private Sub lblMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMail.Click

    End Sub

    Private Sub mnuCompose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompose.Click
        ' Composes only while the frmCompose field is Nothing; the compose form is kept in a local
        ' variable and passes the user name in lower case.
        If Me.frmCompose Is Nothing Then
            Me.mnuCompose.Enabled = False
            Dim frmNewMail As New ComposeMailMessageForm()
            Dim ptMail As New Point
            Dim ptStatus As New Point
            frmNewMail.intReply = 0
            frmNewMail.strAcct = Me.strAcct
            frmNewMail.strUser = Me.strUser.ToLower()
            frmNewMail.txtFrom.Text = Me.strUser.ToLower()
            frmNewMail.frmPassed = Me
            frmNewMail.strPassword = Me.strPassword
            frmNewMail.frmStatus = Me.frmStatus
            frmNewMail.strIDCompany = Me.strCompanyID
            frmNewMail.Show()
            Me.mnuCompose.Enabled = True
            ' Puts the status window 13 pixels right of and 33 pixels below the compose form's
            ' corner, so a form at (200, 100) puts it at (213, 133), then brings it to the front.
            ptMail.X = frmNewMail.Location.X + 13
            ptMail.Y = frmNewMail.Location.Y + 33
            Me.frmStatus.Location = ptMail
            Me.frmStatus.BringToFront()
            Me.Enabled = False
            Me.Hide()
        End If

    End Sub

    ''' <summary>
    ''' End ends the process, so closing this main window also closes every child form that is still
    ''' open.
    ''' </summary>
    Private Sub DORLAZAMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        End
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim strSecure As String
        strSecure = "Copyright Briravel Systems 2006.  All Rights Reserved.  This Software is Exclusively Licensed to SelbeRen.  They are permitted to distribute the software to customers of their choice.  No Party other than SelbeRen may Distribute this software with the intent of creating Revenue.  Conact Briravel Systems at 555-010-0100.  Programmer John Sample"
        MessageBox.Show(strSecure, "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Asks the service for the live user count, while the max-users menu only shows the limit
    ''' stored at Load.
    ''' </summary>
    Private Sub mnuCurrentUserCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCurrentUserCount.Click
        Dim intCount As Integer
        Dim Mail As New wsEmail.DORLAZAWebService
        intCount = Mail.GetUserCount("YOUR_SERVICE_KEY", strAcct)
        MessageBox.Show("There are currently " & intCount & " Users on Acct # " & Me.strAcct, "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub mnuMaxUserCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMaxUserCount.Click
        MessageBox.Show("You Current Setting Allow for " & intMaxUsers & " Users on Acct # " & Me.strAcct, "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub mnuAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddUser.Click
        Dim NewUser As NewUserPage

        NewUser = New NewUserPage()
        NewUser.strAcct = Me.strAcct
        NewUser.strCompanyID = Me.strCompanyID
        NewUser.strPassword = Me.strPassword
        NewUser.strUser = Me.strUser
        NewUser.intMaxUsers = Me.intMaxUsers
        ' The three user menus differ only in intFunction: 1 from Add User, 2 from Edit User and 3
        ' from Delete User. Each one hides this form before showing the page.
        NewUser.intFunction = 1
        NewUser.frmPassed = Me
        Me.Hide()
        NewUser.Show()
    End Sub

    Private Sub mnuEditUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditUser.Click
        Dim NewUser As NewUserPage

        NewUser = New NewUserPage()
        NewUser.strAcct = Me.strAcct
        NewUser.strCompanyID = Me.strCompanyID
        NewUser.strPassword = Me.strPassword
        NewUser.strUser = Me.strUser
        NewUser.intMaxUsers = Me.intMaxUsers
        NewUser.intFunction = 2
        NewUser.frmPassed = Me
        Me.Hide()
        NewUser.Show()
    End Sub

    Private Sub mnuDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteUser.Click
        Dim NewUser As NewUserPage
        NewUser = New NewUserPage()
        NewUser.strAcct = Me.strAcct
        NewUser.strCompanyID = Me.strCompanyID
        NewUser.strPassword = Me.strPassword
        NewUser.strUser = Me.strUser
        NewUser.intMaxUsers = Me.intMaxUsers
        NewUser.intFunction = 3
        NewUser.frmPassed = Me
        Me.Hide()
        NewUser.Show()
    End Sub

    Private Sub mnuUnread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnread.Click
        Dim Mail As wsEmail.DORLAZAWebService
        Dim frmInbox As MailInbox
        Dim ptStatus As New Point
        Me.mnuUnread.Enabled = False
        Mail = New wsEmail.DORLAZAWebService

        ' Works like Check Mail but calls RetrieveUnread, and the inbox it opens has Forward and
        ' Reply disabled, its own title and intType 1.
        myDSMail.Clear()
        myDSMail = Mail.RetrieveUnread("YOUR_SERVICE_KEY", strAcct, Me.strUser, 0)
        Me.mnuUnread.Enabled = True
        If myDSMail.Tables.Count = 0 Then
            MessageBox.Show("You have no Messages That Have Not Been Read!", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.mnuUnread.Enabled = True
        Else

            frmInbox = New MailInbox()
            frmInbox.strAcct = Me.strAcct
            frmInbox.strUser = Me.strUser

            frmInbox.strPassword = Me.strPassword
            frmInbox.strCompanyID = Me.strCompanyID
            frmInbox.btnForward.Enabled = False
            frmInbox.btnReply.Enabled = False
            ' Places the status window relative to the primary screen's bottom-right corner; on a
            ' 1920 by 1080 screen it lands at (1270, 440).
            ptStatus.X = Screen.PrimaryScreen.Bounds.Width - 650
            ptStatus.Y = Screen.PrimaryScreen.Bounds.Height - 640
            frmStatus.Location = ptStatus
            frmInbox.Text = "Retrieve Unread Sent Mail"
            frmInbox.intType = 1
            frmInbox.frmStatus = Me.frmStatus
            frmInbox.frmPassed = Me
            frmInbox.Show()

            Me.Enabled = False
            Me.mnuCheckMail.Enabled = True
        End If

    End Sub

    Private Sub DORLAZAMain_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' A Boolean compared with Nothing compares with False, so this branch hides the form
        ' whenever it becomes disabled.
        If Me.Enabled = Nothing Then

            Me.Hide()

        ElseIf Me.Enabled = True Then
            Me.Show()
        End If
    End Sub

    Private Sub mnuLevel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLevel2.Click
        ' The three Level items work as a radio group: clicking the item already checked does
        ' nothing, and any other click checks only that item and plays its sound file from the
        ' Sounds folder.
        If Me.mnuLevel2.Checked = True Then
            'do nothing
        Else
            Me.mnuLevel1.Checked = False
            Me.mnuLevel3.Checked = False
            Me.mnuLevel2.Checked = True
            Me.Player1.URL = Application.StartupPath & "\Sounds\Level2.mp3"
            Me.Player1.Ctlcontrols.play()

        End If

    End Sub

    Private Sub mnuLevel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLevel1.Click
        ' Checked = Nothing is True only while the item is unchecked, so this matches the guards
        ' in the Level 2 and Level 3 handlers.
        If Me.mnuLevel1.Checked = Nothing Then
            Me.mnuLevel1.Checked = True
            Me.mnuLevel2.Checked = False
            Me.mnuLevel3.Checked = False
            Me.Player1.URL = Application.StartupPath & "\Sounds\Level1.mp3"
            Me.Player1.Ctlcontrols.play()
        End If
    End Sub

    Private Sub mnuLevel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLevel3.Click
        If Me.mnuLevel3.Checked = True Then
            'do nothing
        Else
            Me.mnuLevel3.Checked = True
            Me.mnuLevel2.Checked = False
            Me.mnuLevel1.Checked = False
            Me.Player1.URL = Application.StartupPath & "\Sounds\Level3.mp3"
            Me.Player1.Ctlcontrols.play()

        End If
    End Sub

    Private Sub mnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePassword.Click
        Dim Password As String
        Dim NewPassword As String
        Dim ConfirmPassword As String
        Password = ""
        NewPassword = ""
        ConfirmPassword = ""
        Password = InputBox("Please Enter Current Password:", "SelbeRen Program Message")
        Dim Mail As wsEmail.DORLAZAWebService
        ' The check ignores leading and trailing spaces but is case-sensitive, and a cancelled
        ' InputBox returns an empty string.
        If String.Compare(Trim(Password), Trim(Me.strPassword)) = 0 Then
            NewPassword = InputBox("Please Enter Your New Password:", "SelbeRen Program Message")
            ConfirmPassword = InputBox("Please Confirm Your New Password:", "SelbeRen Program Message")

            ' Cancelled or blank prompts are no new password.
            If Trim(NewPassword) <> "" And String.Compare(Trim(NewPassword), Trim(ConfirmPassword)) = 0 Then

                Mail = New wsEmail.DORLAZAWebService
                ' The service receives the old password and the confirmed new one; only a True
                ' result updates the stored copies.
                If Mail.ChangePassword("YOUR_SERVICE_KEY", Me.strAcct, Me.strUser, Me.strPassword, ConfirmPassword) = True Then
                    Me.strPassword = ConfirmPassword
                    ' This is a late-bound call, so the status window's runtime type must expose a
                    ' strPassword member or it throws MissingMemberException.
                    CObj(Me.frmStatus).strPassword = ConfirmPassword
                End If
                MessageBox.Show("Your Password has been changed.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Passwords do not match!!!", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Else
            MessageBox.Show("Your Current Password is not correct.", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If


    End Sub

End Class
End Namespace
