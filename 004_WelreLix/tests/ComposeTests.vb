' Compose and send from the main and the status window with every option and its refusals; reply and forward from
' the list and from an open message, with their refusals.
Imports SelbeRen_Email
Imports WelreLix

<Collection("App")>
Public Class ComposeTests
    Inherits MailTests

    Public Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    ''' <summary>
    ''' Clicks Send inside Modal and returns every box the click raised, each as caption|text, which
    ''' is the form the asserts compare against.
    ''' </summary>
    Private Shared Function Send(ByVal c As ComposeMailMessageForm) As List(Of String)
        Return Modal(Sub() Part(c, "btnSend").PerformClick())
    End Function

    ''' <summary>
    ''' Exact caption and text of a successful send, misspelling included, because the asserts
    ''' compare whole strings.
    ''' </summary>
    Private Const Sent As String = "SelbeRen Message|Message Sent Sucessfully..."

    <Fact>
    Public Sub ComposeFromTheMainWindowSendsToSeveralUsersWithTheOptions()
        ' Later Single() calls need each of these mailboxes to hold only the mail this test sends.
        Mailbox("bob", True)
        Mailbox("admin", True)
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim c As ComposeMailMessageForm = Nothing
        Try
            c = OpenCompose(main, "mnuCompose")
            ' cbUsers lists each user with the name padded to eleven columns and then the full
            ' name; index 0 is admin and index 1 is bob.
            Assert.Equal({"admin      (Ada Admin)", "bob        (Bob Standard)"}, Lines(Part(c, "cbUsers")))
            ' Add moves the selected user from cbUsers into lstSendTo, where the full name gives
            ' way to the address form.
            Part(c, "btnAdd").PerformClick()
            Assert.Equal({"admin      (EXTC.admin.SelbeRen)"}, Lines(Part(c, "lstSendTo")))
            Part(c, "lstSendTo").SelectedIndex = 0
            Raise(c, "lstSendTo_DoubleClick")                 ' back to the users
            Assert.Empty(Lines(Part(c, "lstSendTo")))
            Assert.Equal({"admin      (Ada Admin)", "bob        (Bob Standard)"}, Lines(Part(c, "cbUsers")))
            Part(c, "btnAdd").PerformClick()
            ' Two Adds take admin and then bob; once every user is moved, cbUsers holds only the
            ' placeholder line.
            Part(c, "btnAdd").PerformClick()
            Assert.Equal({"admin      (EXTC.admin.SelbeRen)", "bob        (EXTC.bob.SelbeRen)"}, Lines(Part(c, "lstSendTo")))
            Assert.Equal({"No More Users to Send To!"}, Lines(Part(c, "cbUsers")))
            Part(c, "txtSubject").Text = "Options"
            Part(c, "txtHeaderA").Text = "fstXXY"                ' its context menu's Delete, Paste at the caret, Cut
            Part(c, "txtHeaderA").Select(0, 1)
            Part(c, "txtHeaderA").SelectionColor = Drawing.Color.Red
            Part(c, "txtHeaderA").Select(3, 2)
            ' Trace: Delete of (3,2) turns fstXXY into fstY; Paste of "ir" at caret 1 gives
            ' firstY; Copy and Cut with nothing selected change nothing; Cut of (5,1) removes Y
            ' into the clipboard.
            Part(c, "mnuDelete").PerformClick()
            Clipboard.SetText("ir")
            Part(c, "txtHeaderA").Select(1, 0)
            Part(c, "mnuPaste").PerformClick()
            Part(c, "mnuCopy").PerformClick()                   ' nothing selected
            Part(c, "mnuCut").PerformClick()
            Part(c, "txtHeaderA").Select(5, 1)
            Part(c, "mnuCut").PerformClick()
            Assert.Equal({"first", "Y"}, {Part(c, "txtHeaderA").Text, Clipboard.GetText()})
            Part(c, "txtHeaderA").Select(0, 1)
            Assert.Equal(Drawing.Color.Red, Part(c, "txtHeaderA").SelectionColor)   ' the section keeps its colours
            Part(c, "txtHeaderB").Text = "it's second"
            Part(c, "txtHeaderB").SelectAll()
            ' Bold acts on the current selection, so the whole of header B is selected first.
            Part(c, "btnBoldB").PerformClick()
            Assert.True(Part(c, "txtHeaderB").SelectionFont.Bold)
            ' Each option is set before sending; the stored rows checked below show their effect
            ' in the numbered columns.
            For Each b As String In {"btnReadOnceA", "btnConfirmReceipt", "btnNoForward", "btnPostDestruct"}
                Press(Part(c, b))
            Next
            Part(c, "cbTimer").SelectedIndex = 4
            Assert.Equal({Sent}, Send(c))
            ' A successful send disposes the compose window and leaves the main window visible.
            Assert.True(c.IsDisposed)
            Assert.True(main.Visible)
            For Each u As String In {"admin", "bob"}
                Dim r As DataRow = Mailbox(u).Single()
                ' Each recipient gets its own row with the same sender, subject and sections; the
                ' apostrophe in "it's second" is not kept in column 10.
                Assert.Equal({"admin", u, "Options", "first", "its second"}, {r(1), r(2), r(5), r(9), r(10)})
                Assert.Equal({1, 1, 0, 5, 1, 0}, {r(3), r(14), r(15), r(20), r(21), r(25)})
                ' Column 23 holds the body as RTF text.
                Assert.StartsWith("{\rtf", r(23).ToString())
            Next
        Finally
            ' Shut runs even after a failed assert, closing compose, then status, then main.
            Shut(c, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub ComposeFromTheStatusWindowAndTheRefusals()
        Mailbox("bob", True)
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim sf As StatusForm = main.frmStatus
        Dim c As ComposeMailMessageForm = Nothing
        Try
            For Each opener As String In {"btnCompose", "ComposeMailToolStripMenuItem"}
                ' Opening compose from the status window hides the main window until the send
                ' ends.
                c = OpenCompose(sf, opener)
                Assert.False(main.Visible)
                Part(c, "cbUsers").SelectedIndex = 1
                If opener = "btnCompose" Then                   ' else no recipient added: Send takes the selected user
                    Part(c, "btnAdd").PerformClick()
                    Assert.Equal({"bob        (EXTC.bob.SelbeRen)"}, Lines(Part(c, "lstSendTo")))
                End If
                Part(c, "txtSubject").Text = opener
                Assert.Equal({Sent}, Send(c))
                Assert.True(main.Visible)
            Next
            ' Both mails arrive in sending order, with column 5 holding the opener's name given as
            ' subject.
            Assert.Equal({"btnCompose", "ComposeMailToolStripMenuItem"}, Mailbox("bob").Select(Function(r) r(5).ToString()))
            ' View once without files, a key under 8 letters, a recipient gone since the list was loaded.
            AddUser("gone", "gone1", "Gone User", 1, 0)
            c = OpenCompose(main, "mnuCompose")
            Part(c, "txtHeaderA").Text = "plain"
            ' btn128 switches encryption on and shows txtDecrypt for the key.
            Press(Part(c, "btn128"))
            Part(c, "txtDecrypt").Text = "short"
            ' Leaving the key field with five characters shows the error, and header A stays
            ' unencrypted.
            Assert.Equal({"SelbeRen Program Error.|Decryption Key Must be 8 Letters or Numbers.  Please Try Again."}, Modal(Sub() Raise(c, "txtDecrypt_Leave")))
            Assert.Equal("plain", Part(c, "txtHeaderA").Text)
            Part(c, "txtDecrypt").Text = ""
            ' Leaving the field with an empty key switches encryption off again.
            Raise(c, "txtDecrypt_Leave")
            Assert.False(Part(c, "cb128").Checked)
            ' Index 2 is the user added above, since the list is loaded after AddUser.
            Part(c, "cbUsers").SelectedIndex = 2
            Part(c, "btnAdd").PerformClick()
            Press(Part(c, "btnViewOnceAttachment"))
            ' View once without attached files refuses the send and keeps the window open.
            Assert.Equal({"SelbeRen Program Message|You have no files attached.  Please Attach a File or Deselect View Once Attachment."}, Send(c))
            Assert.False(c.IsDisposed)
            Press(Part(c, "btnViewOnceAttachment"))
            ' The user is dropped after being added as a recipient, so only that recipient fails
            ' and is named in the box; bob's count stays at 2.
            Drop("gone")
            Dim boxes As List(Of String) = Send(c)
            Assert.StartsWith("SelbeRen Message|Message Failed to the Following Recipients:", boxes.Single())
            Assert.Contains("gone", boxes.Single())
            Assert.Equal(2, Mailbox("bob").Length)
        Finally
            Drop("gone")
            Shut(c, sf, main)
        End Try
    End Sub

    <Fact>
    Public Sub EncryptedMailIsSentWithItsKeyAndOpensOnlyWithIt()
        Mailbox("bob", True)
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim c As ComposeMailMessageForm = Nothing
        Try
            c = OpenCompose(main, "mnuCompose")
            Part(c, "cbUsers").SelectedIndex = 1
            Part(c, "txtHeaderA").Text = "top secret"
            Part(c, "txtHeaderB").Text = "it's B"
            Press(Part(c, "btn128"))
            Assert.True(Part(c, "txtDecrypt").Visible)
            Part(c, "txtDecrypt").Text = "abcdefgh"
            ' An eight-letter key encrypts header A in place and makes it read-only.
            Raise(c, "txtDecrypt_Leave")
            Assert.NotEqual("top secret", Part(c, "txtHeaderA").Text)
            Assert.True(Part(c, "txtHeaderA").ReadOnly)
            Assert.Equal({Sent}, Send(c))
        Finally
            Shut(c, main.frmStatus, main)
        End Try
        Dim r As DataRow = Mailbox("bob").Single()
        ' The stored row keeps the encryption flag in column 12 and the key itself in column 13.
        Assert.Equal({1, "abcdefgh"}, {r(12), r(13)})
        main = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing
        Dim boxes As List(Of String) = Nothing
        Try
            inbox = OpenInbox(main)
            Assert.Contains("Encrypted Email", Lines(Part(inbox, "lstFrom"))(0))
            ' A wrong key shows the invalid-key box and disposes the read window.
            c = Read(inbox, 0, boxes, "wrongkey")
            Assert.Equal({"SelbeRen Program Message|Invalid Decryption Key!!!"}, boxes)
            Assert.True(c.IsDisposed)
            c = Read(inbox, 0, boxes, "abcdefgh")
            Assert.Empty(boxes)
            ' Sections gives all three sections; the third is empty because nothing was written
            ' there.
            Assert.Equal({"top secret", "it's B", ""}, Sections(c))
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub ReplyAndForwardFromTheListWithTheirRefusals()
        Mailbox("bob", True)
        Mailbox("admin", True)
        ' The inbox rows follow posting order: 0 plain, 1 once, 2 destruct, 3 noforward, 4 locked.
        Post("admin", "bob", "plain", {"pa", "pb", "pc"})
        Post("admin", "bob", "once", Nothing, Options("intReadOnceC", 1))
        Post("admin", "bob", "destruct", Nothing, Options("intPostDestruct", 3))
        Post("admin", "bob", "noforward", Nothing, Options("intNoForward", 1))
        Post("admin", "bob", "locked", {"x", "y", "z"}, Options("int128", 1, "str128Key", "12345678"))
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Try
            inbox = OpenInbox(main)
            For Each b As String In {"btnReply", "btnForward"}
                Assert.Equal({"SelbeRen Message|You must check at least one Email!!!"}, Modal(Sub() Part(inbox, b).PerformClick()))
            Next
            ' With two mails checked, each button refuses to act on more than one.
            Check(inbox, 0, 1)
            Assert.Equal({"SelbeRen Message|You can only Reply to one Email at a time!!!"}, Modal(Sub() Part(inbox, "btnReply").PerformClick()))
            Assert.Equal({"SelbeRen Message|You can only Forward One Message at a Time!!!"}, Modal(Sub() Part(inbox, "btnForward").PerformClick()))
            Part(inbox, "lstFrom").SetItemChecked(0, False)
            Dim refusals As New List(Of String)
            ' Each entry is "row button": it checks that single row, collects the refusal and
            ' unchecks it again; row 3 tries only Forward.
            For Each b As String In {"1 btnReply", "1 btnForward", "2 btnReply", "2 btnForward", "3 btnForward"}
                Dim row As Integer = CInt(b.Split(" "c)(0))
                Check(inbox, row)
                refusals.AddRange(Modal(Sub() Part(inbox, b.Split(" "c)(1)).PerformClick()))
                Part(inbox, "lstFrom").SetItemChecked(row, False)
            Next
            Assert.Equal({"You Cannot Reply to A Read Once Email!!!", "You Cannot Forward a Read Once Email!!!",
                          "You Cannot Reply to a Post Destruct Email!!!", "You Cannot Forward a Post Destruct Email!!!",
                          "You Cannot Forward this Email.  It is set for No Forward!!!"},
                         refusals.Select(Function(x) x.Split("|"c)(1)))
            ' None of the refusals left a compose window open.
            Assert.Empty(Application.OpenForms.OfType(Of ComposeMailMessageForm)())
            ' Reply to the plain one: back to its sender.
            Check(inbox, 0)
            c = OpenCompose(inbox, "btnReply")
            Assert.Equal({"admin      (EXTC.admin.SelbeRen)"}, Lines(Part(c, "lstSendTo")))
            Assert.Equal({Sent}, Send(c))
            Dim r As DataRow = Mailbox("admin").Single()
            ' A reply from the list keeps the subject unchanged and copies sections A and B.
            Assert.Equal({"bob", "admin", "plain", "pa", "pb"}, {r(1), r(2), r(5), r(9), r(10)})
            ' Replying marks the original's inbox line as Read.
            Assert.EndsWith("Read", Lines(Part(inbox, "lstFrom"))(0))
            ' Forward the encrypted one with its key.
            Part(inbox, "lstFrom").SetItemChecked(0, False)
            Check(inbox, 4)
            c = OpenCompose(inbox, "btnForward")
            Assert.True(Part(c, "cb128").Checked)
            ' Add takes the first entry of cbUsers, which is admin.
            Part(c, "btnAdd").PerformClick()                   ' admin
            Assert.Equal({Sent}, Send(c))
            Dim f As DataRow = Mailbox("admin").Single(Function(x) x(5).ToString().Contains("locked"))
            ' The forward keeps the encryption flag and key and leaves section A as it was;
            ' section B is prefixed with the original's date before "y".
            Assert.Equal({1, "12345678", "x"}, {f(12), f(13), f(9)})
            Assert.Matches("^\s*Original Message Dated \S+\s+y$", f(10).ToString())
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub

    <Fact>
    Public Sub ReplyAndForwardFromAnOpenMessage()
        Mailbox("bob", True)
        Mailbox("admin", True)
        ' Calls the service directly with a fixed date, so the reply and forward carry a known
        ' timestamp; the recipient is padded to ten characters.
        Service().SendMail("k", Acct, "admin", "", "bob".PadRight(10), "1/2/2003 4:05:06 AM", "asked", "qa", "qb", "qc", "", 0, New wsEmail.MailOptions())
        Post("admin", "bob", "once", Nothing, Options("intReadOnceC", 1))
        Post("admin", "bob", "noforward", Nothing, Options("intNoForward", 1))
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Try
            inbox = OpenInbox(main)
            c = Read(inbox, 0)
            ' Reply turns the open message window itself into the compose window.
            Part(c, "btnReply").PerformClick()
            Assert.Equal({"admin      (EXTC.admin.SelbeRen)"}, Lines(Part(c, "lstSendTo")))
            ' The reply subject gets "RE:" and two spaces in front.
            Assert.Equal("RE:  asked", Part(c, "txtSubject").Text)
            Assert.Equal({Sent}, Send(c))
            Dim r As DataRow = Mailbox("admin").Single()
            Assert.Equal({"bob", "RE:  asked", "qa"}, {r(1), r(5), r(9)})
            c = Read(inbox, 0)
            Part(c, "btnForward").PerformClick()
            Part(c, "btnAdd").PerformClick()                   ' admin
            Assert.Equal({"admin      (EXTC.admin.SelbeRen)"}, Lines(Part(c, "lstSendTo")))
            Assert.Equal({Sent}, Send(c))
            Assert.Contains("Forwarded Message Re:  asked", Mailbox("admin").Select(Function(x) x(5).ToString()))
            Assert.All(Mailbox("admin"), Sub(x) Assert.StartsWith("Original Message Dated:  1/2/2003 4:05:06 AM", x(10).ToString()))
            ' Reply and Forward of a read-once message, Forward of a No Forward one, stay disabled.
            Dim enabled As New List(Of Boolean)
            ' Row 1 is read-once and row 2 is no-forward: read-once disables both buttons, while
            ' no-forward disables only Forward.
            For Each row As Integer In {1, 2}
                c = Read(inbox, row)
                enabled.AddRange({Part(c, "btnReply").Enabled, Part(c, "btnForward").Enabled})
                Shut(c)
            Next
            Assert.Equal({False, False, True, False}, enabled)
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub
End Class
