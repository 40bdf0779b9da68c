Namespace WelreLix
Public Class NewUserPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Account and login values the caller sets before showing the form. strAcct goes to every web
    ''' service call, while strUser and strPassword are used only when LoadUsers asks for the user
    ''' list.
    ''' </summary>
    Public strAcct, strCompanyID, strUser, strPassword As String
    ''' <summary>
    ''' This limit is shown in a label and compared with the server's current count. In Add mode,
    ''' reaching it closes the form.
    ''' </summary>
    Public intMaxUsers As Integer
    ''' <summary>
    ''' This form is shown again whenever this one closes, so the caller must set it before any path
    ''' can close this form.
    ''' </summary>
    Public frmPassed As Form
    ''' <summary>
    ''' The caller sets the mode before Load runs: 1 adds, 2 edits and 3 deletes. Any other value
    ''' leaves the default layout, and Save then validates the fields but sends nothing.
    ''' </summary>
    Public intFunction As Integer

    ''' <summary>
    ''' Mirrors the fields btnSave_Click fills on the web service's AddUser type: name, password,
    ''' full name, and type and status as combo box indexes.
    ''' </summary>
    Public Structure AddUser
        Public strUserName, strUserPassword, strFullName As String
        Public intUserType, intStatus As Integer
    End Structure

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Wires the standard handlers to the four text boxes and shows the user count, which in Add
    ''' mode can close the form at once. It then resets both combo boxes to their first entry and
    ''' shapes the form for the mode.
    ''' </summary>
    Private Sub NewUserPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim HandleEventsObject As New HandleEvents

        HandleEventsObject.SubscribeStandard(txtUserName)
        HandleEventsObject.SubscribeStandard(txtPassword)
        HandleEventsObject.SubscribeStandard(txtConfirm)
        HandleEventsObject.SubscribeStandard(txtFullname)

        updateusercount()
        cbStatus.SelectedIndex = 0
        cbUserType.SelectedIndex = 0

        Select Case intFunction
            Case 1
                Me.Text = "SelbeRen User Management (Add User)"
            Case 2
                Me.Text = " SelbeRen User Management (Edit User)"
                ' Edit mode picks an existing user from cbUsers instead of a typed name. Loading
                ' the list and selecting index 0 fills the other fields through
                ' cbUsers_SelectedIndexChanged.
                txtUserName.Visible = False
                LoadUsers()
                cbUsers.Visible = True
                cbUsers.SelectedIndex = 0
                btnReset.Enabled = False
            Case 3
                Me.Text = " SelbeRen User Management (Delete User)"
                txtUserName.Visible = False
                LoadUsers()
                cbUsers.Visible = True
                cbUsers.SelectedIndex = 0
                btnReset.Enabled = False
                ' Delete reuses the Save button, and btnSave_Click branches on intFunction.
                btnSave.Text = "&Delete"
        End Select

    End Sub

    ''' <summary>
    ''' Runs on load and after each reset, so after a successful add the count is refreshed. An
    ''' account that has become full then closes the form.
    ''' </summary>
    Function updateusercount() As Integer
        Dim intCurrent As Integer
        Dim wsUsers As New wsEmail.DORLAZAWebService

        lblMaxUsers.Text = "Max Users: " & intMaxUsers
        intCurrent = wsUsers.GetUserCount("YOUR_ACCOUNT_ID", strAcct)
        lblCurrentUser.Text = "Current User Count: " & intCurrent
        ' Only Add mode is blocked, so edit and delete still run at the limit. For example, with
        ' intMaxUsers 5 and a returned count of 5 in mode 1, the message shows and the form
        ' closes.
        If intCurrent = intMaxUsers And intFunction = 1 Then
            MessageBox.Show("You have reached the Limit of Allowable Users.  Either Delete Existing Users or Call SelbeRen for Additional Users.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every path that ends this form passes through here, handing control back to the calling
    ''' form.
    ''' </summary>
    Private Sub NewUserPage_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        frmPassed.Show()
    End Sub

    Private Sub NewUserPage_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        txtUserName.Clear()
        txtPassword.Clear()
        txtConfirm.Clear()
        txtFullname.Clear()
        cbStatus.SelectedIndex = 0
        cbUserType.SelectedIndex = 0
        updateusercount()
        txtUserName.Focus()
    End Sub

    Private Sub cbUserType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUserType.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Leaving the box with nothing selected restores the first entry, so Save never reads -1 as
    ''' intUserType.
    ''' </summary>
    Private Sub cbUserType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUserType.Leave
        If cbUserType.SelectedIndex < 0 Then
            cbUserType.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbStatus.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same rule for status, so intStatus sent by Save is never -1.
    ''' </summary>
    Private Sub cbStatus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbStatus.Leave
        If cbStatus.SelectedIndex < 0 Then
            cbStatus.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' All fields are checked first and every problem is collected into one message, so the user
    ''' sees all errors at once. A request is built and sent only when the error count is zero.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim upUser As wsEmail.AddUser
        Dim strAccountID As String
        Dim strMessage As String = "The Follwing Errors Prevented The User from Being Added: " & vbCrLf & vbCrLf
        Dim intError As Integer
        Dim blAddSuccess As Boolean
        Dim blDeleteSuccess As Boolean

        ' The name is required only when adding, because edit and delete take it from cbUsers.
        If intFunction = 1 Then
            If Trim(txtUserName.Text) = "" Then
                intError = intError + 1
                strMessage = strMessage & "A User Name is Required." & vbCrLf
            End If
        End If

        If Trim(txtPassword.Text) = "" Then
            intError = intError + 1
            strMessage = strMessage & "A Password is Required." & vbCrLf
        End If

        If Trim(txtConfirm.Text) = "" Then
            intError = intError + 1
            strMessage = strMessage & "A Confirmed Password is Required." & vbCrLf
        End If
        If Trim(txtFullname.Text) = "" Then
            intError = intError + 1
            strMessage = strMessage & "A Full Name is Required." & vbCrLf
        End If

        ' The comparison is case-sensitive and untrimmed, so "abc" against "abc " counts as a
        ' mismatch even though both pass the blank checks above.
        If String.Compare(txtPassword.Text, txtConfirm.Text) <> 0 Then
            intError = intError + 1
            strMessage = strMessage & "Passwords do not match." & vbCrLf
        End If

        If intError > 0 Then
            MessageBox.Show(strMessage, "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            upUser = New wsEmail.AddUser

            strAccountID = "YOUR_ACCOUNT_ID"

            upUser.strFullName = txtFullname.Text

            If intFunction = 1 Then
                upUser.strUserName = txtUserName.Text
            Else
                ' The first ten characters of the selected entry become the user name. Entries
                ' start with column 0 of the rows LoadUsers added.
                upUser.strUserName = cbUsers.Items(cbUsers.SelectedIndex).ToString.Substring(0, 10)
            End If

            upUser.strUserPassword = txtPassword.Text
            ' Status and type are sent as combo box indexes, the same numbers
            ' cbUsers_SelectedIndexChanged writes back into SelectedIndex.
            upUser.intStatus = cbStatus.SelectedIndex
            upUser.intUserType = cbUserType.SelectedIndex

            If intFunction = 1 Then
                Dim wsAddUser As New wsEmail.DORLAZAWebService

                blAddSuccess = wsAddUser.NewAddUser(strAccountID, strAcct, upUser)

                If blAddSuccess = True Then
                    MessageBox.Show("User Added Successfully.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After a successful add the form stays open for another entry. Reset clears
                    ' the fields and rechecks the count, which may close the form.
                    btnReset.PerformClick()
                Else
                    MessageBox.Show("Unable to Add User at this Time.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            ElseIf intFunction = 2 Then
                Dim wsUpdateUser As New wsEmail.DORLAZAWebService
                Dim blUpdateSuccess As Boolean

                blUpdateSuccess = wsUpdateUser.UpdateUser(strAccountID, strAcct, upUser)

                If blUpdateSuccess = True Then
                    MessageBox.Show("User Updated Successfully.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                Else
                    MessageBox.Show("Unable to Update User at this Time.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If

            ElseIf intFunction = 3 Then
                Dim result As New DialogResult
                ' Delete needs a Yes answer to a prompt naming the trimmed full name. Any other
                ' answer closes the form without calling the service.
                result = MessageBox.Show("Are You Sure you wish to Delete " & Trim(txtFullname.Text) & "?", "SelbeRen Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Select Case result
                    Case DialogResult.Yes
                        Dim wsDeleteUser As New wsEmail.DORLAZAWebService

                        blDeleteSuccess = wsDeleteUser.DeleteUser(strAccountID, strAcct, upUser)

                        If blDeleteSuccess = True Then
                            MessageBox.Show("User Deleted From Account Successfully.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        Else
                            MessageBox.Show("Unable to Delete User at this Time.", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        End If
                    Case Else
                        Me.Close()
                        Exit Sub
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fetches the account's users, binds them to dgUsers through the "Users" table and adds one
    ''' entry per row as "column 0 (trimmed column 1)". Selecting index 0 afterwards raises
    ''' SelectedIndexChanged, which loads that user's details.
    ''' </summary>
    Function LoadUsers() As Integer
        Dim i As Integer
        Dim wsAddresses As New wsEmail.DORLAZAWebService
        Dim dsUsers As New DataSet

        Dim strAcctID = "YOUR_ACCOUNT_ID"

        cbUsers.Items.Clear()
        cbUsers.Enabled = True

        dsUsers = wsAddresses.RetrieveUsers(strAcctID, strAcct, strUser, strPassword, 1)
        dgUsers.DataSource = dsUsers
        dgUsers.DataMember = "Users"
        Dim intResult As Integer

        ' Rows are counted in table 0 of the dataset but read through the grid bound to "Users",
        ' so the loop relies on these being the same rows.
        For i = 0 To dsUsers.Tables(0).Rows.Count - 1
            cbUsers.Items.Add(dgUsers.Item(i, 0) & " (" & Trim(dgUsers.Item(i, 1)) & ")")
        Next i

        ' Sorting reorders the entries, so index 0 is the first entry in sort order, not the first
        ' row returned.
        cbUsers.Sorted = True
        cbUsers.SelectedIndex = 0
        cbUsers.Enabled = True
        Return intResult
    End Function

    ''' <summary>
    ''' Requests the selected entry's details and fills the form from row 0 of the returned "Users"
    ''' table. Column 1 fills both password boxes, column 2 the full name, and columns 3 and 4 the
    ''' type and status indexes. The whole entry text is sent here, not the ten-character name Save
    ''' uses.
    ''' </summary>
    Private Sub cbUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUsers.SelectedIndexChanged
        If cbUsers.SelectedIndex < 0 Then
            cbUsers.SelectedIndex = 0
        ElseIf cbUsers.SelectedIndex > -1 Then
            Dim wsUserInfo As New wsEmail.DORLAZAWebService
            Dim strAcctID As String = "YOUR_ACCOUNT_ID"

            dgUsers.DataSource = wsUserInfo.GetUserInfo(strAcctID, strAcct, cbUsers.Items(cbUsers.SelectedIndex))
            dgUsers.DataMember = "Users"

            txtPassword.Text = Trim(dgUsers.Item(0, 1))
            txtConfirm.Text = txtPassword.Text
            txtFullname.Text = Trim(dgUsers.Item(0, 2))
            cbUserType.SelectedIndex = (dgUsers.Item(0, 3))
            cbStatus.SelectedIndex = (dgUsers.Item(0, 4))
        End If
    End Sub

    ''' <summary>
    ''' Discarding every keystroke stops typing in the box, so a user can only be chosen from the
    ''' list.
    ''' </summary>
    Private Sub cbUsers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbUsers.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Like the other Leave handlers, restores index 0 when nothing is selected, which also reloads
    ''' that user's details.
    ''' </summary>
    Private Sub cbUsers_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUsers.Leave
        If cbUsers.SelectedIndex < 0 Then
            cbUsers.SelectedIndex = 0
        Else

        End If
    End Sub
End Class
End Namespace
