' The main window's account jobs: user counts, change password, and user administration (NewUserPage).
Imports SelbeRen_Email
Imports WelreLix

''' <summary>
''' Shares the App collection, so these tests never change the account's users at the same time as
''' the other window tests.
''' </summary>
<Collection("App")>
Public Class UserAdminTests
    Inherits SessionTests

    Public Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    ''' <summary>
    ''' Reads the account's user count from the service. The tests compare labels and boxes with it
    ''' instead of fixed numbers.
    ''' </summary>
    Private Shared Function Users() As Integer
        Return Service().GetUserCount("test", "1111111111")
    End Function

    ' Opens a user-administration menu of the main window; returns the page it shows and the boxes.
    Private Function Open(ByVal main As DORLAZAMain, ByVal menu As String, ByRef boxes As List(Of String)) As NewUserPage
        ' Forms open before the click are recorded, so only a page this click opened is returned.
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        boxes = fx.CloseBoxes(Sub() Part(main, menu).PerformClick())
        ' SingleOrDefault gives Nothing when the menu showed no page, as Add User does once the
        ' account is full.
        Return Application.OpenForms.OfType(Of NewUserPage)().SingleOrDefault(Function(f) Not before.Contains(f))
    End Function

    ''' <summary>
    ''' Only sets the four text boxes. The caller presses Save, so one fill can be checked against
    ''' several outcomes.
    ''' </summary>
    Private Sub Fill(ByVal page As NewUserPage, ByVal name As String, ByVal password As String, ByVal confirm As String, ByVal fullName As String)
        Part(page, "txtUserName").Text = name
        Part(page, "txtPassword").Text = password
        Part(page, "txtConfirm").Text = confirm
        Part(page, "txtFullname").Text = fullName
    End Sub

    <Fact>
    Public Sub ShowsCurrentAndMaximumUserCounts()
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Try
            Assert.Equal({"SelbeRen Message|There are currently " & Users() & " Users on Acct # 1111111111"},
                         fx.CloseBoxes(Sub() Part(main, "mnuCurrentUserCount").PerformClick()))
            ' The 5 in this text is the same limit as intMaxUsers.
            Assert.Equal({"SelbeRen Message|You Current Setting Allow for 5 Users on Acct # 1111111111"},
                         fx.CloseBoxes(Sub() Part(main, "mnuMaxUserCount").PerformClick()))
        Finally
            Shut(main, main.frmStatus)
        End Try
    End Sub

    <Fact>
    Public Sub ChangesThePasswordAndTheSessionKeepsIt()
        AddUser("pwuser", "old1", "Pat Word", 1, 0)
        Dim main As DORLAZAMain = Nothing
        Try
            main = SignOn("pwuser", "old1")
            ' Each Answer runs the whole prompt chain again: the current password, then the new
            ' one, then the confirmation.
            Dim change As Action = Sub() Part(main, "mnuChangePassword").PerformClick()
            Const Caption As String = "SelbeRen Program Message|"
            ' Only one text is queued. A wrong current password ends the chain after the first
            ' prompt.
            Assert.Equal({Caption & "Your Current Password is not correct."}, Answer(change, "nope"))
            ' A mismatch leaves the stored password alone, which the VerifyLogin with "old1" on
            ' the next line confirms.
            Assert.Equal({Caption & "Passwords do not match!!!"}, Answer(change, "old1", "new1", "new2"))
            Assert.True(Service().VerifyLogin("test", "1111111111", "pwuser", "old1"))
            Assert.Equal({Caption & "Your Password has been changed."}, Answer(change, "old1", "new1", "new1"))
            Assert.True(Service().VerifyLogin("test", "1111111111", "pwuser", "new1"))
            ' The session now holds the new password, in the main and the status window.
            Assert.Equal("new1", main.strPassword)
            ' The status window keeps its own copy of the password, and the change updates it as
            ' well.
            Assert.Equal("new1", CType(main.frmStatus, StatusForm).strPassword)
            ' Using "new1" as the current password proves the session checks against the updated
            ' value.
            Assert.Equal({Caption & "Your Password has been changed."}, Answer(change, "new1", "new2", "new2"))
            Assert.True(Service().VerifyLogin("test", "1111111111", "pwuser", "new2"))
            ' Blank (or cancelled) new password prompts change nothing.
            Assert.Equal({Caption & "Passwords do not match!!!"}, Answer(change, "new2", "", ""))
            Assert.Equal("new2", main.strPassword)
        Finally
            If main IsNot Nothing Then Shut(main, main.frmStatus)
            Drop("pwuser")
        End Try
    End Sub

    <Fact>
    Public Sub AddsUsersWithTheirChecksUpToTheLimit()
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim added As New List(Of String)
        Dim boxes As List(Of String) = Nothing
        Try
            Dim start As Integer = Users()
            ' The loop below adds users from start + 1 up to 5. With start 3 it adds two, one that
            ' leaves room and one that fills the account, and start must be below 4 for both cases
            ' to run.
            Assert.True(start < 4, "the account needs room for two users")
            Dim page As NewUserPage = Open(main, "mnuAddUser", boxes)
            Assert.Empty(boxes)
            Assert.False(main.Visible)
            Assert.Equal("Current User Count: " & start, Part(page, "lblCurrentUser").Text)
            ' An empty save lists every missing field in a single box.
            Dim missing As String = Assert.Single(fx.CloseBoxes(Sub() Part(page, "btnSave").PerformClick()))
            For Each s As String In {"A User Name is Required.", "A Password is Required.", "A Confirmed Password is Required.", "A Full Name is Required."}
                Assert.Contains(s, missing)
            Next
            Fill(page, "newbie", "nb1", "nb2", "New Bie")
            Assert.Contains("Passwords do not match.", Assert.Single(fx.CloseBoxes(Sub() Part(page, "btnSave").PerformClick())))
            Assert.Equal(start, Users())

            ' Added users until the account is full: the page then says so and closes, back to the main window.
            For i As Integer = start + 1 To 5
                ' Names follow the count, for example "newbie4" and "newbie5" when start is 3.
                Dim name As String = "newbie" & i
                Fill(page, name, "nb1", "nb1", "New Bie " & i)
                Part(page, "cbUserType").SelectedIndex = 1
                boxes = fx.CloseBoxes(Sub() Part(page, "btnSave").PerformClick())
                ' The name is recorded before any assert, so Finally drops it even if a later
                ' check fails.
                added.Add(name)
                Assert.Equal("SelbeRen Message|User Added Successfully.", boxes(0))
                Assert.Equal(i, Users())
                Assert.True(Service().VerifyLogin("test", "1111111111", name, "nb1"))
                ' Below the limit the page stays open, cleared and showing the new count. At 5 a
                ' second box reports the limit and the page closes itself.
                If i < 5 Then
                    Assert.Single(boxes)
                    Assert.Equal("", Part(page, "txtUserName").Text)
                    Assert.Equal("Current User Count: " & i, Part(page, "lblCurrentUser").Text)
                Else
                    Assert.StartsWith("SelbeRen Message|You have reached the Limit of Allowable Users.", boxes(1))
                End If
            Next
            Assert.True(page.IsDisposed)
            Assert.True(main.Visible)
            ' Full: the page refuses at once.
            page = Open(main, "mnuAddUser", boxes)
            Assert.StartsWith("SelbeRen Message|You have reached the Limit of Allowable Users.", Assert.Single(boxes))
            ' Depending on when it refuses, the page is either never found or already disposed,
            ' and both are accepted.
            Assert.True(page Is Nothing OrElse page.IsDisposed)
            Assert.True(main.Visible)
            ' Full: Edit User and Delete User still open, with the counts.
            Dim shown As New List(Of String)
            For Each menu As String In {"mnuEditUser", "mnuDeleteUser"}
                page = Open(main, menu, boxes)
                shown.AddRange(boxes)
                ' Each page's count label is kept, and the page is closed before the next menu is
                ' opened.
                If page IsNot Nothing AndAlso Not page.IsDisposed Then shown.Add(Part(page, "lblCurrentUser").Text) : page.Close()
            Next
            ' Neither menu showed a box, so only the two labels, both at the full count of 5, are
            ' in the list.
            Assert.Equal({"Current User Count: 5", "Current User Count: 5"}, shown)
        Finally
            ' Removing the added users returns the account to its starting count for later tests.
            Drop(added.ToArray())
            Shut(main, main.frmStatus)
        End Try
    End Sub

    <Fact>
    Public Sub EditsAndDeletesAUser()
        ' The user is added before sign-on so it appears in the edit page's list.
        AddUser("eduser", "ed1", "Ed Itor", 1, 0)
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim boxes As List(Of String) = Nothing
        Try
            ' Edit: the list, the picked user's fields from the stand-in, saved.
            Dim page As NewUserPage = Open(main, "mnuEditUser", boxes)
            Assert.Empty(boxes)
            Dim list As ComboBox = Part(page, "cbUsers")
            ' Each entry is the user name padded to 11 characters, followed by the full name in
            ' parentheses: "admin" gets 6 spaces and "eduser" gets 5.
            Assert.Contains("admin      (Ada Admin)", list.Items.Cast(Of String)())
            ' Selecting an entry loads that user's fields from the service into the page, which
            ' the next three asserts check.
            list.SelectedIndex = list.Items.IndexOf("eduser     (Ed Itor)")
            Assert.Equal("ed1", Part(page, "txtPassword").Text)
            Assert.Equal("Ed Itor", Part(page, "txtFullname").Text)
            ' Index 1 matches the user type 1 given to AddUser.
            Assert.Equal(1, Part(page, "cbUserType").SelectedIndex)
            Part(page, "txtFullname").Text = "Ed Ited"
            Part(page, "cbUserType").SelectedIndex = 2
            Part(page, "cbStatus").SelectedIndex = 2
            Assert.Equal({"SelbeRen Message|User Updated Successfully."}, fx.CloseBoxes(Sub() Part(page, "btnSave").PerformClick()))
            Assert.True(page.IsDisposed)
            Assert.True(main.Visible)
            Dim info As DataRow = Service().GetUserInfo("test", "1111111111", "eduser").Tables("Users").Rows(0)
            ' Columns 2, 3 and 4 of the row hold the full name, type and status that were just
            ' saved.
            Assert.Equal({"Ed Ited", "2", "2"}, {info(2).ToString, info(3).ToString, info(4).ToString})

            ' Delete: answered No, the user stays; answered Yes, it goes.
            Dim count As Integer = Users()
            ' The first pass answers No and the count must stay the same; the second answers Yes
            ' and the count must drop by one. The page closes in both cases.
            For Each yes As Boolean In {False, True}
                page = Open(main, "mnuDeleteUser", boxes)
                Assert.Equal("&Delete", Part(page, "btnSave").Text)
                list = Part(page, "cbUsers")
                list.SelectedIndex = list.Items.IndexOf("eduser     (Ed Ited)")
                boxes = fx.CloseBoxes(Sub() Part(page, "btnSave").PerformClick(), If(yes, DialogResult.Yes, DialogResult.No))
                Assert.Equal("SelbeRen Message|Are You Sure you wish to Delete Ed Ited?", boxes(0))
                Assert.True(page.IsDisposed)
                Assert.Equal(If(yes, count - 1, count), Users())
            Next
            ' The boxes left from the Yes pass hold the confirmation question followed by this
            ' success message.
            Assert.Equal("SelbeRen Message|User Deleted From Account Successfully.", boxes(1))
        Finally
            ' Drop runs even after a successful delete, so a failure part-way through still
            ' removes the user.
            Drop("eduser")
            Shut(main, main.frmStatus)
        End Try
    End Sub
End Class
