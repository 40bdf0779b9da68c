' Attachments: the status window's upload timer sends the list file and every attached file to the FTP server's
' PendingUploads/ (pyftpdlib on the stand-in's root), the stand-in learns them (UpdateFileStatus), and the recipient
' downloads each over HTTP into the file chosen; view once.
Imports System.IO
Imports SelbeRen_Email
Imports WelreLix

<Collection("App")>
Public Class AttachmentTests
    Inherits MailTests

    Public Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    ' Composes from admin's main window to bob with the files attached through the file dialog, then runs the
    ' status window's upload timer until it is restarted; returns the file names shown in the draft.
    Private Function SendAndUpload(ByVal ftp As LocalServer, ByVal files() As String, ByVal viewOnce As Boolean) As List(Of String)
        Dim pending As String = Path.Combine(Application.StartupPath, "PendingUploads")
        For Each f As String In Directory.GetFiles(pending)
            File.Delete(f)                                      ' left by an earlier run
        Next
        Dim main As DORLAZAMain = SignOn("admin", "admin1")
        Dim c As ComposeMailMessageForm = Nothing
        Try
            c = OpenCompose(main, "mnuCompose")
            Modal(Sub() Run(c, "btnAttach_Click"), "", String.Join(" ", files.Select(Function(f) """" & f & """")))
            Dim names As List(Of String) = Lines(Part(c, "lstFiles")).Select(Function(x) x.Substring(0, 40).Trim()).ToList()
            Part(c, "cbUsers").SelectedIndex = 1
            If viewOnce Then Press(Part(c, "btnViewOnceAttachment"))
            Assert.Equal({"SelbeRen Message|Message Sent Sucessfully..."}, Modal(Sub() Part(c, "btnSend").PerformClick()))
            Assert.Equal({Mailbox("bob").Last()(0) & ".dll"}, Directory.GetFiles(pending).Select(Function(f) Path.GetFileName(f)))
            Dim timer As Timer = Part(main.frmStatus, "TimerCheckUpDown")
            Dim upload As Func(Of List(Of String)) = Function() Modal(Sub()
                                                                         Raise(main.frmStatus, "TimerCheckUploads_Tick")
                                                                         Assert.True(LocalServer.Pump(Function() timer.Enabled, 20), "the upload did not end")
                                                                         timer.Stop()
                                                                     End Sub)
            ' The connect is refused (SignOn's closed port): its error is shown. Then the server refuses the last file
            ' (a folder of its name stands there): all stay pending. The timer's next run sends them.
            Dim box As String = upload().Single()
            Assert.StartsWith("Test FTP|The connection failed.", box)
            Assert.DoesNotContain("Not connected", box)
            fx.SetSetting("FtpPort", ftp.Port)
            Dim refused As String = Path.Combine(fx.FtpRoot, "PendingUploads", Path.GetFileName(files.Last()))
            File.Delete(refused)
            Directory.CreateDirectory(refused)
            Assert.Empty(upload())
            Assert.Single(Directory.GetFiles(pending))
            Directory.Delete(refused)
            Assert.Empty(upload())
            Assert.Empty(Directory.GetFiles(pending))
            Return names
        Finally
            Shut(c, main.frmStatus, main)
        End Try
    End Function

    <Fact>
    Public Sub FilesReachTheFtpServerAndTheRecipientDownloadsEach()
        Dim dir As String = Path.Combine(fx.FtpRoot, "local")
        Directory.CreateDirectory(dir)
        Dim files() As String = {Path.Combine(dir, "a b.txt"), Path.Combine(dir, "c.txt"), Path.Combine(dir, "last.bin")}
        For i As Integer = 0 To files.Length - 1
            File.WriteAllText(files(i), New String("xyz"(i), 1000 * (i + 1)))
        Next
        Mailbox("bob", True)
        Using ftp As New LocalServer("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d """ & fx.FtpRoot & """ -u ftpuser -P FTP_PASSWORD")
            Assert.Equal({"a b.txt", "c.txt", "last.bin"}, SendAndUpload(ftp, files, False))
            For Each f As String In files
                Assert.Equal(File.ReadAllText(f), File.ReadAllText(Path.Combine(fx.FtpRoot, "PendingUploads", Path.GetFileName(f))))
            Next
            Dim id As Integer = Mailbox("bob").Single()(0)
            Assert.True(File.Exists(Path.Combine(fx.FtpRoot, "PendingUploads", id & ".dll")))
            SendAndUpload(ftp, files.Take(2).ToArray(), True)
        End Using
        Dim main As DORLAZAMain = SignOn("bob", "bob1")
        Dim inbox As MailInbox = Nothing, c As ComposeMailMessageForm = Nothing
        Dim boxes As List(Of String) = Nothing
        Try
            inbox = OpenInbox(main)
            c = Read(inbox, 0, boxes)
            Assert.Empty(boxes)
            Assert.Equal({"a b.txt", "c.txt", "last.bin"}, Lines(Part(c, "lstFiles")))
            Part(c, "lstFiles").SelectedIndex = -1
            Raise(c, "lstFiles_DoubleClick")                    ' no file chosen: nothing happens
            For i As Integer = 0 To 2
                Dim target As String = Path.Combine(dir, "got" & i)
                Part(c, "lstFiles").SelectedIndex = i
                Dim size As Long = New FileInfo(files(i)).Length
                boxes = Modal(Sub()
                                  Raise(c, "lstFiles_DoubleClick")
                                  LocalServer.Pump(Function() File.Exists(target) AndAlso New FileInfo(target).Length = size, 10)
                              End Sub, "", target, DialogResult.OK, 1)
                Assert.Equal({"SelbeRen Program Message|" & Path.GetFileName(files(i)) & " has been downloaded successfully to:  " & target}, boxes)
                Assert.Equal(File.ReadAllText(files(i)), File.ReadAllText(target))
            Next
            Assert.Equal(3, Lines(Part(c, "lstFiles")).Count)
            Shut(c)
            ' View once: each file once; closing asks while files are left, and they are gone once it is closed.
            c = Read(inbox, 1, boxes)
            Assert.Equal({"SelbeRen Program Message|The attachments are set to View Once.  You will only be able to open them One Time and they will then be removed from the Message."}, boxes)
            Part(c, "lstFiles").SelectedIndex = 0
            Modal(Sub() Raise(c, "lstFiles_DoubleClick"), "", Nothing)   ' the save dialog cancelled: the file stays
            Assert.Equal({"a b.txt", "c.txt"}, Lines(Part(c, "lstFiles")))
            Modal(Sub() Raise(c, "lstFiles_DoubleClick"), "", Path.Combine(dir, "once"), DialogResult.OK, 1)
            Assert.Equal("xxx", File.ReadAllText(Path.Combine(dir, "once")).Substring(0, 3))
            Assert.Equal({"c.txt"}, Lines(Part(c, "lstFiles")))
            boxes = Modal(Sub() Part(c, "btnClose").PerformClick(), "", "", DialogResult.No)
            Assert.StartsWith("SelbeRen Program Message|If you close this message without downloading the remaining files", boxes.Single())
            Assert.False(c.IsDisposed)
            Part(c, "lstFiles").SelectedIndex = 0
            Modal(Sub() Raise(c, "lstFiles_DoubleClick"), "", Path.Combine(dir, "twice"), DialogResult.OK, 1)
            Assert.Empty(Modal(Sub() Part(c, "btnClose").PerformClick()))
            Assert.True(c.IsDisposed)
            c = Read(inbox, 1, boxes)
            Assert.Empty(Lines(Part(c, "lstFiles")))
        Finally
            Shut(c, inbox, main.frmStatus, main)
        End Try
    End Sub
End Class
