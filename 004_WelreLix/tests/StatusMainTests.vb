' The status window (StatusForm) and the main window (DORLAZAMain) the sign-on opens, with the Force Field levels.
Imports SelbeRen_Email
Imports WelreLix

''' <summary>
''' Joins the shared App collection, so xUnit runs these tests one at a time with the sign-on,
''' start, update and user tests; the open forms, settings and account they use are shared across
''' the process.
''' </summary>
<Collection("App")>
Public Class StatusMainTests
    Inherits SessionTests

    Public Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    ''' <summary>
    ''' Sends one message from the admin user to toUser through the web service. Each call adds one
    ''' to that user's new and inbox counts, which is why the inbox label reads "1" after the first
    ''' call and "2" after the second. Callers ignore the returned integer.
    ''' </summary>
    Private Shared Function Mail(ByVal toUser As String) As Integer
        Return Service().SendMail("test", "1111111111", "admin", "admin1", toUser, Now.ToString, "Hello", "a", "", "", "Hi", 0, New wsEmail.MailOptions)
    End Function

    ''' <summary>
    ''' Reads a mailbox count straight from the service, so the asserts compare the windows with the
    ''' service's own figure rather than a fixed number. Type 1 is compared with the total and
    ''' "Inbox Items", and type 0 with "New Mail".
    ''' </summary>
    Private Shared Function Count(ByVal user As String, ByVal type As Integer) As String
        Return CStr(Service().RetrieveMailBoxCounts("test", "1111111111", user, type))
    End Function

    <Fact>
    Public Sub StatusWindowShowsCountsAlertTrayAndNewMail()
        ' The user must exist before SignOn, because sign-on checks the credentials against the
        ' service. Drop in Finally removes it again.
        AddUser("stuser", "st1", "Sam Status", 1, 0)
        Dim main As DORLAZAMain = Nothing
        Dim inbox As MailInbox = Nothing
        Try
            ' Mailing before sign-on means the first load of the status window already sees one
            ' item.
            Mail("stuser")
            main = SignOn("stuser", "st1")
            Dim status As StatusForm = main.frmStatus
            Assert.True(status.Visible)
            Assert.Equal(0, status.Location.Y)
            Assert.Equal("GENERAL RISK", Part(status, "lblTerror").Text)
            Assert.Equal("1", Part(status, "lblInbox").Text)
            Assert.Equal(Count("stuser", 1), Part(status, "lblTotal").Text)
            ' Played polls for up to five seconds because the player's URL is set from a worker
            ' thread.
            Assert.True(Played(status, "Welcome2.mp3"))

            ' The periodic refresh: the first tick greets, a later one with more new mail sounds the alert.
            Raise(status, "timerCheckMail_Tick")
            ' The interval is read only after the first tick has run.
            Assert.True(Played(status, "Welcome3.mp3"))
            Assert.Equal(20000, Part(status, "timerCheckMail").Interval)
            ' A second message makes the next tick find more new mail than before, which is the
            ' case that plays the alert video instead of the greeting.
            Mail("stuser")
            Raise(status, "timerCheckMail_Tick")
            Assert.Equal("2", Part(status, "lblInbox").Text)
            Assert.Equal(Count("stuser", 1), Part(status, "lblTotal").Text)
            Assert.True(Played(status, "NewMail.wmv"))

            ' The tray menu hides and restores; Hide hides.
            Part(status, "HideStatusScreenToolStripMenuItem").PerformClick()
            Assert.False(status.Visible)
            Part(status, "RestoreStatusScreenToolStripMenuItem").PerformClick()
            Assert.True(status.Visible)
            Part(status, "btnHide").PerformClick()
            Assert.False(status.Visible)
            ' Restoring here leaves the status window visible for the inbox step.
            Part(status, "RestoreStatusScreenToolStripMenuItem").PerformClick()

            ' The tray's Inbox opens the inbox with the session's password handed on.
            Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            ' CloseBoxes runs the click and dismisses any message boxes, returning them as
            ' "caption|text". Empty means the inbox opened without a box.
            Assert.Empty(fx.CloseBoxes(Sub() Part(status, "InboxToolStripMenuItem").PerformClick()))
            ' Comparing with the snapshot picks out only the inbox this click opened.
            inbox = Application.OpenForms.OfType(Of MailInbox)().Single(Function(f) Not before.Contains(f))
            Assert.Equal("st1", inbox.strPassword)
            Assert.False(main.Visible)
        Finally
            ' The close goes through CloseBoxes so that any box it raises is dismissed instead of
            ' blocking the test.
            If inbox IsNot Nothing Then fx.CloseBoxes(Sub() inbox.Close())
            ' Shut unhooks the windows' closing handlers first, so closing does not end the test
            ' process.
            If main IsNot Nothing Then Shut(main, main.frmStatus)
            Drop("stuser")
        End Try
    End Sub

    <Fact>
    Public Sub MainWindowIsFilledForAnAdministratorAndRefreshesItsCounts()
        ' The admin user already belongs to the account, so no AddUser or Drop is needed here.
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Try
            Assert.True(main.Visible)
            Assert.NotNull(Part(main, "PictureBox1").Image)
            Assert.Equal("Example Trading Company", Part(main, "lblCompanyName").Text)
            Assert.Equal("1 Main Street", Part(main, "lblCompanyAddress").Text)
            Assert.Equal("Springfield, IL.  62701", Part(main, "lblCity").Text)
            Assert.Equal("Ada Admin is logged in...", Part(main, "lblUserName").Text)
            Assert.Equal("Email ID:  EXTC.admin.SelbeRen", Part(main, "lblUserID").Text)
            Assert.Equal("User Type:  Administrator", Part(main, "lblUserLevel").Text)
            Assert.Equal("2.1.15", Part(main, "lblVersion").Text)
            Assert.True(Part(main, "mnuUsers").Enabled)
            Assert.True(Part(main, "mnuForceField").Enabled)
            ' This is the same limit of five users that UserAdminTests fills.
            Assert.Equal(5, main.intMaxUsers)
            Assert.Equal("New Mail:  " & Count("admin", 0) & "   Inbox Items:  " & Count("admin", 1), Part(main, "lblMail").Text)
            Dim about As List(Of String) = fx.CloseBoxes(Sub() Part(main, "mnuAbout").PerformClick())
            Assert.StartsWith("SelbeRen Message|Copyright Briravel Systems 2006.", Assert.Single(about))
            ' The tray's About and Setup Users do as the main window's About and Setup Users > Add User.
            Dim tray As List(Of String) = fx.CloseBoxes(Sub()
                                                            Part(main.frmStatus, "AboutSelbeRenToolStripMenuItem").PerformClick()
                                                            Part(main.frmStatus, "SetupUsersToolStripMenuItem").PerformClick()
                                                        End Sub)
            ' One sequence assert covers both tray items. The tray's boxes must equal the main
            ' window's About box, followed by the title of the NewUserPage that Setup Users
            ' opened.
            Assert.Equal(about.Concat({"SelbeRen User Management (Add User)"}), tray.Concat(Application.OpenForms.OfType(Of NewUserPage)().Select(Function(p) p.Text)))
        Finally
            ' ToList copies the list first, because closing a page changes Application.OpenForms
            ' while it is being walked.
            For Each p As NewUserPage In Application.OpenForms.OfType(Of NewUserPage)().ToList()
                p.Close()
            Next
            Shut(main, main.frmStatus)
        End Try
    End Sub

    <Fact>
    Public Sub StandardUserGetsNoAdminMenusAndCountsRefresh()
        AddUser("stduser", "sd1", "Stan Dard", 1, 0)
        Dim main As DORLAZAMain = Nothing
        Try
            main = SignOn("stduser", "sd1")
            Assert.Equal("User Type:  Standard User", Part(main, "lblUserLevel").Text)
            Assert.False(Part(main, "mnuUsers").Enabled)
            Assert.False(Part(main, "mnuForceField").Enabled)
            ' A freshly added user has no mail, so both counts start at 0.
            Assert.Equal("New Mail:  0   Inbox Items:  0", Part(main, "lblMail").Text)
            Mail("stduser")
            ' SignOn stopped the timers, so the tick is run by hand and the label changes only
            ' here.
            Raise(main, "timerCheckMail_Tick")
            Assert.Equal("New Mail:  1   Inbox Items:  1", Part(main, "lblMail").Text)
        Finally
            If main IsNot Nothing Then Shut(main, main.frmStatus)
            Drop("stduser")
        End Try
    End Sub

    <Fact>
    Public Sub ForceFieldLevelsAreTickedOneAtATime()
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Try
            ' The levels are classic MenuItem objects, and Part returns them as Object.
            Dim levels() As MenuItem = {Part(main, "mnuLevel1"), Part(main, "mnuLevel2"), Part(main, "mnuLevel3")}
            Assert.True(levels(0).Checked)
            ' The order 2, 3, 1 moves the tick away from level 1 and back. For n = 2 the expected
            ' array is {False, True, False}.
            For Each n As Integer In {2, 3, 1}
                levels(n - 1).PerformClick()
                Assert.Equal({n = 1, n = 2, n = 3}, levels.Select(Function(m) m.Checked).ToArray())
                Assert.True(Played(main, "\Sounds\Level" & n & ".mp3"))
            Next
            ' The ticked level again: nothing plays.
            Part(main, "Player1").URL = ""
            ' The URL is cleared first, so an unchanged empty URL after clicking the already
            ' ticked level proves nothing was started.
            levels(0).PerformClick()
            Assert.Equal("", Part(main, "Player1").URL)
            Assert.True(levels(0).Checked)
        Finally
            Shut(main, main.frmStatus)
        End Try
    End Sub
End Class
