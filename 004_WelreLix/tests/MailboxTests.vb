' The mailbox jobs: the inbox from the main window and from the status window, reading, delete, unread sent mail.
' MailTests (below) is the base class of the mailbox, compose and attachment tests.
Imports System.Reflection
Imports SelbeRen_Email
Imports WelreLix

''' <summary>
''' Helpers shared by the mail tests: they drive forms through reflection, answer modal dialogs and
''' read or set up mail directly through the service.
''' </summary>
Public MustInherit Class MailTests
    Inherits SessionTests
    ''' <summary>
    ''' Account passed to every service call in these helpers.
    ''' </summary>
    Protected Const Acct As String = "1111111111"

    Protected Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    ' Runs a form's function or handler of any visibility with these arguments.
    Protected Shared Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' GetMethod looks up the name alone, so the name must be unique among the type's instance
        ' methods or the lookup throws.
        Return o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    Protected Shared Function Lines(ByVal list As Object) As List(Of String)
        ' Items is reached late-bound, so any control with an Items collection works; each item is
        ' read through its ToString, as the list displays it.
        Return CType(list.Items, IEnumerable).Cast(Of Object)().Select(Function(x) x.ToString()).ToList()
    End Function

    ' Runs action, answering each modal dialog it opens: a message box with result (its "caption|text" is returned),
    ' an input box with input, a file dialog with the path file (Nothing: Cancel); then waits (bounded) for boxes message
    ' boxes in all.
    Protected Shared Function Modal(ByVal action As Action, Optional ByVal input As String = "", Optional ByVal file As String = "", Optional ByVal result As DialogResult = DialogResult.OK, Optional ByVal boxes As Integer = 0) As List(Of String)
        ' seen collects the "caption|text" of each message box in the order it appears; done stops
        ' a form from being answered again on a later tick.
        Dim seen As New List(Of String)
        Dim done As New HashSet(Of Form)
        ' A Windows Forms Timer ticks on the UI thread even inside a modal loop, so it can answer
        ' dialogs opened while action is still running.
        Dim t As New Timer()
        t.Interval = 100
        AddHandler t.Tick, Sub()
                               ' The ToList snapshot matters because answering a dialog can close
                               ' forms and change OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                   Dim all As List(Of Control) = AllControls(f)
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       If Not done.Add(f) Then Continue For
                                       seen.Add(f.Text & "|" & Part(f, "msgbox_text"))
                                       Dim box As Form = f                   ' a worker thread's box is closed on its thread
                                       ' Setting DialogResult on a modal form ends its modal loop,
                                       ' so the box closes with the requested result.
                                       f.BeginInvoke(New MethodInvoker(Sub() box.DialogResult = result))
                                   ElseIf f.GetType().FullName.Contains("CommonDialog") Then
                                       all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                       ' When file is Nothing, Cancel is chosen; otherwise
                                       ' whichever of Open or Save the dialog has.
                                       all.OfType(Of Button)().First(Function(b) If(file Is Nothing, b.Text = "Cancel", b.Text = "Open" OrElse b.Text = "Save")).PerformClick()
                                   ElseIf f.AcceptButton IsNot Nothing AndAlso done.Add(f) Then
                                       all.OfType(Of TextBox)().First().Text = input
                                       f.AcceptButton.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
            Pump(200)
            ' Waits up to 10 s until at least boxes message boxes have been seen and no modal form
            ' is visible. With boxes 0 only the second condition counts. The result is ignored, so
            ' a timeout just returns what was seen.
            LocalServer.Pump(Function() seen.Count >= boxes AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f.Visible), 10)
        Finally
            ' Disposing in Finally stops the timer even if action throws, so later code gets no
            ' stray answers.
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' Depth-first list of every nested control below c, parents before their children; c itself is
    ''' not included.
    ''' </summary>
    Private Shared Function AllControls(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each k As Control In c.Controls
            all.Add(k)
            all.AddRange(AllControls(k))
        Next
        Return all
    End Function

    ' Raises a shown form's Activated, as a window manager would (Xvfb without one never does).
    Protected Shared Function Activate(ByVal f As Form, Optional ByVal input As String = "") As List(Of String)
        ' Any dialog opened during activation is answered by Modal, with input going into an input
        ' box; the message boxes are returned.
        Return Modal(Sub() Run(f, "OnActivated", EventArgs.Empty), input)
    End Function

    Protected Shared Function Newest(Of T As Form)() As T
        ' Takes the last form of type T in OpenForms, the one just opened in these flows; Last
        ' throws if there is none.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ' Clicks the opener (a button or menu item) of owner and activates the compose window it opens.
    Protected Shared Function OpenCompose(ByVal owner As Object, ByVal opener As String) As ComposeMailMessageForm
        Part(owner, opener).PerformClick()
        Dim c As ComposeMailMessageForm = Newest(Of ComposeMailMessageForm)()
        ' The compose form is activated only after the click has returned and the form exists.
        Activate(c)
        Return c
    End Function

    Protected Shared Function OpenInbox(ByVal main As DORLAZAMain) As MailInbox
        ' With mail waiting, opening the inbox must show no message box.
        Assert.Empty(Modal(Sub() Part(main, "mnuCheckMail").PerformClick()))
        Return Newest(Of MailInbox)()
    End Function

    Protected Shared Sub Check(ByVal inbox As MailInbox, ByVal ParamArray rows() As Integer)
        For Each i As Integer In rows
            ' Rows are addressed by index in the lstFrom list.
            Part(inbox, "lstFrom").SetItemChecked(i, True)
        Next
    End Sub

    ' Double-clicks a row of the inbox and activates the read form that opens, answering its boxes (into boxes) and
    ' the key's input box with key.
    Protected Shared Function Read(ByVal inbox As MailInbox, ByVal row As Integer, Optional ByRef boxes As List(Of String) = Nothing, Optional ByVal key As String = "") As ComposeMailMessageForm
        Part(inbox, "lstFrom").SelectedIndex = row
        ' The handler is raised directly after selecting the row, since the row is what it reads.
        Raise(inbox, "lstFrom_DoubleClick")
        Dim c As ComposeMailMessageForm = Newest(Of ComposeMailMessageForm)()
        ' The ByRef boxes gets the message boxes the activation showed, as the auto-destruct test
        ' checks.
        boxes = Activate(c, key)
        Return c
    End Function

    Protected Shared Function Sections(ByVal c As Form) As String()
        ' Section texts A, B and C, in that order.
        Return {Part(c, "txtHeaderA").Text, Part(c, "txtHeaderB").Text, Part(c, "txtHeaderC").Text}
    End Function

    ' Sends a message through the service as the compose form does (the setup of the reading jobs); returns its id.
    Protected Shared Function Post(ByVal from As String, ByVal toUser As String, ByVal subject As String, Optional ByVal sections() As String = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal receipt As Integer = 0) As Integer
        ' Defaults are sections "a", "b", "c" and an empty MailOptions.
        If sections Is Nothing Then sections = New String() {"a", "b", "c"}
        If options Is Nothing Then options = New wsEmail.MailOptions()
        ' toUser is padded to 10 characters before sending. In the reading test, receipt 1 makes a
        ' return-receipt notification appear for the sender.
        Return Service().SendMail("k", Acct, from, "", toUser.PadRight(10), Now.ToString(), subject, sections(0), sections(1), sections(2), "", receipt, options)
    End Function

    Protected Shared Function Options(ByVal ParamArray settings() As Object) As wsEmail.MailOptions
        Dim o As New wsEmail.MailOptions()
        ' Arguments alternate between property name and value: Options("int128", 1, "str128Key",
        ' "abcdefgh") sets two properties. An odd count fails on settings(i + 1) at the last step.
        For i As Integer = 0 To settings.Length - 1 Step 2
            GetType(wsEmail.MailOptions).GetProperty(settings(i)).SetValue(o, settings(i + 1), Nothing)
        Next
        Return o
    End Function

    ' The GetMail rows of a user's not deleted messages as the service holds them (with unread, the Unread rows of the
    ' messages the user sent that are not read yet); with clear, deletes them first.
    Protected Shared Function Mailbox(ByVal user As String, Optional ByVal clear As Boolean = False, Optional ByVal unread As Boolean = False) As DataRow()
        ' RetrieveUnread for sent mail not yet read, otherwise RetrieveMail. A result with no
        ' table counts as an empty mailbox.
        Dim ds As DataSet = If(unread, Service().RetrieveUnread("k", Acct, user, 0), Service().RetrieveMail("k", Acct, user, 0))
        If ds.Tables.Count = 0 Then Return New DataRow() {}
        If Not clear Then Return ds.Tables(0).Select()
        For Each r As DataRow In ds.Tables(0).Rows
            ' Each row's id (column 0) gets status 3, the status clear uses to delete. Once
            ' cleared, the mailbox is empty and is not read again.
            Service().SetMsgStatus("k", r(0), 3)
        Next
        Return New DataRow() {}
    End Function

    Protected Shared Function Msg(ByVal user As String, ByVal id As Integer) As DataRow
        ' Column 0 is the message id; Nothing means the message is no longer held, which is how
        ' the tests check deletion.
        Return Mailbox(user).FirstOrDefault(Function(r) r(0) = id)
    End Function
End Class

<Collection("App")>
Public Class MailboxTests
    Inherits MailTests

    Public Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    <Fact>
    Public Sub InboxFromTheMainWindowListsTheMessagesWithTheirMarkersAndRefreshes()
        ' Clearing first leaves only the messages posted here.
        Mailbox("bob", True)
        Post("admin", "bob", "plain one")
        Post("admin", "bob", "secret", Nothing, Options("int128", 1, "str128Key", "abcdefgh"))
        Dim gone As Integer = Post("admin", "bob", "other status")
        Post("admin", "bob", "once", Nothing, Options("intReadOnceB", 1))
        Service().SetMsgStatus("k", gone, 2)            ' neither new nor read: not listed, the rows after it keep their place
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Try
            inbox = OpenInbox(main)
            Dim l As List(Of String) = Lines(Part(inbox, "lstFrom"))
            ' Four were posted and one was moved to status 2, so three rows are listed.
            Assert.Equal(3, l.Count)
            ' A plain row holds the sender, the subject, the date and the New marker.
            Assert.Matches("^admin +plain one +\S.* New$", l(0))
            Assert.Contains("Encrypted Email", l(1))
            Assert.Contains("Read Once - once", l(2))
            Assert.False(main.Visible)
            ' Row 2 is the "once" message, posted with read-once on section B.
            c = Read(inbox, 2)
            Assert.Equal("once", Part(c, "txtSubject").Text)
            Assert.Equal("2", Part(c, "lblInbox").Text)         ' the two other new messages, counted on opening
            Shut(c)
            Check(inbox, 2)
            Post("admin", "bob", "later")
            ' After checking row 2 and posting one more, a refresh tick reloads four rows. Row 2
            ' now reads Read and is still checked.
            Raise(inbox, "timerRefresh_Tick")
            l = Lines(Part(inbox, "lstFrom"))
            Assert.Equal(4, l.Count)
            Assert.EndsWith("Read", l(2))
            Assert.True(Part(inbox, "lstFrom").GetItemChecked(2))
            inbox.Close()
            Pump(300)
            ' Closing the inbox brings the hidden main window back.
            Assert.True(main.Visible)
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub InboxFromTheStatusWindowAndItsTrayMenuAndNoNewMessages()
        Mailbox("bob", True)
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim sf As StatusForm = main.frmStatus
        Dim inbox As MailInbox = Nothing
        Try
            Const none As String = "SelbeRen Program Message|You have no New Messages!"
            ' Each of the three openers reports no new mail, and none opens an inbox.
            Assert.Equal({none}, Modal(Sub() Part(main, "mnuCheckMail").PerformClick()))
            Assert.Equal({none}, Modal(Sub() Part(sf, "btnInbox").PerformClick()))
            Assert.Equal({none}, Modal(Sub() Part(sf, "InboxToolStripMenuItem").PerformClick()))
            Assert.Empty(Application.OpenForms.OfType(Of MailInbox)())
            Post("admin", "bob", "hello")
            ' With one message, both status-window openers open an inbox for company "EXTC" and
            ' hide the main window; closing it shows the window again.
            For Each opener As String In {"btnInbox", "InboxToolStripMenuItem"}
                Assert.Empty(Modal(Sub() Part(sf, opener).PerformClick()))
                inbox = Newest(Of MailInbox)()
                Assert.Equal("EXTC", inbox.strCompanyID)
                Assert.Contains("hello", Lines(Part(inbox, "lstFrom"))(0))
                Assert.False(main.Visible)
                inbox.Close()
                Pump(200)
                Assert.True(main.Visible)
            Next
        Finally
            Shut(inbox, sf, main)
        End Try
    End Sub

    <Fact>
    Public Sub ReadingShowsTheMessageSendsTheReceiptAndMarksItRead()
        Mailbox("bob", True)
        Mailbox("admin", True)
        Dim id As Integer = Post("admin", "bob", "Subject 1", {"sec A", "sec B", "sec C"}, Nothing, 1)
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Try
            inbox = OpenInbox(main)
            c = Read(inbox, 0)
            Assert.Equal({"sec A", "sec B", "sec C"}, Sections(c))
            Assert.Equal({"Subject 1", "admin", id.ToString()}, {Part(c, "txtSubject").Text, Part(c, "txtFrom").Text, Part(c, "txtMsgID").Text})
            ' Column 7 holds the date the form shows; column 4 turns to 1 once the message is
            ' read.
            Assert.Equal(Msg("bob", id)(7), Part(c, "txtMsgDate").Text)
            Assert.Equal(1, Msg("bob", id)(4))
            ' In admin's mailbox the receipt is the row whose column 5 is the notification
            ' subject; column 6 holds its text.
            Assert.StartsWith("Message Dated: ", Mailbox("admin").Single(Function(r) r(5) = "Return Receipt Notification")(6))
            Assert.EndsWith("Read", Lines(Part(inbox, "lstFrom"))(0))
            Part(c, "btnClose").PerformClick()
            Pump(200)
            Assert.True(inbox.Visible)
            Assert.Single(Mailbox("admin"))                  ' read again: no second receipt
            Shut(Read(inbox, 0))
            Assert.Single(Mailbox("admin"))
            Shut(inbox, main.frmStatus, main)
            main = SignOn("admin", "admin1")                ' the receipt shows its text in section A
            inbox = OpenInbox(main)
            c = Read(inbox, 0)
            ' Carriage returns are stripped from both sides, so only the text itself is compared.
            Assert.Equal(Mailbox("admin").Single()(6).ToString().Replace(vbCr, ""), Part(c, "txtHeaderA").Text.Replace(vbCr, ""))
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub ReadOnceSectionsAreErasedAfterTheirCountdownAndSavedBack()
        Mailbox("bob", True)
        Dim id As Integer = Post("admin", "bob", "once", {"gone A", "stays B", "gone C"}, Options("intReadOnceA", 1, "intReadOnceC", 1))
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Try
            inbox = OpenInbox(main)
            c = Read(inbox, 0)
            For Each t As String In {"timerCurrentTimeA", "timerCurrentTimeC"}
                Assert.True(Part(c, t).Enabled)
                ' Each timer is stopped so that only the manual ticks count. With intReadOnce 1,
                ' 29 ticks leave "1 Seconds" and the 30th erases the section.
                Part(c, t).Stop()
                For i As Integer = 1 To 29
                    Raise(c, t & "_Tick")
                Next
                Assert.EndsWith("Time Left:  1 Seconds...", Part(c, "lblSection" & t.Last()).Text)
                Raise(c, t & "_Tick")
            Next
            Assert.Equal({"", "stays B", ""}, Sections(c))
            ' Columns 9 to 11 hold sections A to C at the service, so the erasure was saved back
            ' while B was kept.
            Assert.Equal({"", "stays B", ""}, {Msg("bob", id)(9), Msg("bob", id)(10), Msg("bob", id)(11)})
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub AutoDestructAndWarnedMessagesAreDeletedWhenTheirSecondsRunOut()
        Mailbox("bob", True)
        Post("admin", "bob", "keep")
        Dim destruct As Integer = Post("admin", "bob", "destruct", Nothing, Options("intPostDestruct", 2))
        Dim warned As Integer = Post("admin", "bob", "warned", Nothing, Options("intADWarning", 1))
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Dim boxes As List(Of String) = Nothing
        Try
            inbox = OpenInbox(main)
            ' Row 1 is "destruct", since "keep" was posted first; activating it shows no box.
            c = Read(inbox, 1, boxes)
            Assert.Empty(boxes)
            Part(c, "TimerSeconds").Stop()
            Raise(c, "TimerSeconds_Tick")
            ' With intPostDestruct 2, the first tick shows 2 in the title and the second closes
            ' the form and deletes the message, leaving two rows.
            Assert.Equal("Read Message:  Post Destruct in:  2", c.Text)
            Assert.False(c.IsDisposed)
            Raise(c, "TimerSeconds_Tick")
            Assert.True(c.IsDisposed)
            Assert.Null(Msg("bob", destruct))
            Assert.Equal(2, Lines(Part(inbox, "lstFrom")).Count)
            ' After the deletion, row 1 is "warned". Activating it shows the warning with its 1
            ' second, and a single tick deletes it.
            c = Read(inbox, 1, boxes)
            Assert.Equal({"SelbeRen Program Message|This is a Self Destructing Message.  You have:  1 Seconds to Read it."}, boxes)
            Part(c, "TimerSeconds").Stop()
            Raise(c, "TimerSeconds_Tick")
            Assert.True(c.IsDisposed)
            Assert.Null(Msg("bob", warned))
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteFromTheListAndFromAnOpenMessage()
        Mailbox("bob", True)
        Dim keep As Integer = Post("admin", "bob", "keep")
        Dim one As Integer = Post("admin", "bob", "one")
        Dim two As Integer = Post("admin", "bob", "two")
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Try
            inbox = OpenInbox(main)
            ' Deleting with nothing checked only warns.
            Assert.Equal({"SelbeRen Message|You must check at least one Email!!!"}, Modal(Sub() Part(inbox, "btnDelete").PerformClick()))
            ' Row 1 is "one"; after its deletion row 1 is "two", which is then deleted from the
            ' open form.
            Check(inbox, 1)
            Assert.Equal({"SelbeRen Message|Deletion Successful!!!"}, Modal(Sub() Part(inbox, "btnDelete").PerformClick()))
            Assert.Null(Msg("bob", one))
            Assert.Equal(2, Lines(Part(inbox, "lstFrom")).Count)
            c = Read(inbox, 1)
            Part(c, "btnDelete").PerformClick()
            Pump(200)
            Assert.True(c.IsDisposed)
            Assert.Null(Msg("bob", two))
            Assert.Equal({keep}, Mailbox("bob").Select(Function(r) CInt(r(0))))
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub UnreadSentMailListsTheMessagesNotYetRead()
        Mailbox("bob", True)
        ' unread = True clears admin's unread sent mail rather than admin's inbox.
        Mailbox("admin", True, True)
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim inbox As MailInbox = Nothing
        Try
            Assert.Equal({"SelbeRen Program Message|You have no Messages That Have Not Been Read!"}, Modal(Sub() Part(main, "mnuUnread").PerformClick()))
            Post("admin", "bob", "not read yet")
            ' The second message is set to status 1, so only the first is listed as unread.
            Service().SetMsgStatus("k", Post("admin", "bob", "read"), 1)
            Assert.Empty(Modal(Sub() Part(main, "mnuUnread").PerformClick()))
            inbox = Newest(Of MailInbox)()
            Assert.Equal("Retrieve Unread Sent Mail", inbox.Text)
            Assert.Equal("To", Part(inbox, "Label1").Text)
            Dim l As List(Of String) = Lines(Part(inbox, "lstFrom"))
            Assert.Single(l)
            Assert.Matches("^bob +not read yet", l(0))
            ' In this mode the list is labelled To, and Reply and Forward are disabled.
            Assert.False(Part(inbox, "btnReply").Enabled)
            Assert.False(Part(inbox, "btnForward").Enabled)
            inbox.Close()
            Pump(200)
            Assert.True(main.Visible And main.Enabled)
        Finally
            Shut(inbox, main.frmStatus, main)
        End Try
    End Sub
End Class
