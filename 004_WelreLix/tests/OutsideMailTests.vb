' Outside (Internet) mail from the compose window: addresses checked and listed, sent through MiroRex.Mail to aiosmtpd;
' a send that fails says so.
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports WelreLix

<Collection("App")>
Public Class OutsideMailTests
    ''' <summary>
    ''' Shared app fixture, used for settings, its URL and CloseBoxes.
    ''' </summary>
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds an unshown compose form for the account with company "EXTC"; two new empty forms are
    ''' assigned as frmPassed and frmStatus.
    ''' </summary>
    Friend Shared Function Compose(ByVal user As String, ByVal password As String) As ComposeMailMessageForm
        Dim f As New ComposeMailMessageForm()
        f.strAcct = "1111111111" : f.strUser = user : f.strPassword = password : f.strIDCompany = "EXTC"
        f.frmPassed = New Form() : f.frmStatus = New Form()
        Return f
    End Function

    <Fact>
    Public Sub OutsideAddressesAreCheckedListedAndMailedWithTheLinks()
        Using smtp As New LocalServer("-m aiosmtpd -n -l 127.0.0.1:{0}")
            ' The SMTP settings are pointed at the local server before any compose form is built.
            fx.SetSetting("SmtpServer", "127.0.0.1")
            fx.SetSetting("SmtpPort", smtp.Port)
            Dim f As ComposeMailMessageForm = Compose("admin", "admin1")
            Dim attachment As String = Path.Combine(Path.GetTempPath(), "outside-report.txt")
            File.WriteAllText(attachment, "report")
            Try
                ' Opening and activating the form must show no box.
                Assert.Empty(fx.CloseBoxes(Sub() LocalServer.Open(f)))
                Dim cc As TextBox = LocalServer.Find(f, "txtCC"), external As ListBox = LocalServer.Find(f, "lstExternal")
                cc.Text = "not an address@x"
                ' Leaving the CC box with an address containing a space gives an error box and
                ' adds nothing to the external list.
                Dim boxes As List(Of String) = fx.CloseBoxes(Sub() LocalServer.Raise(cc, "OnLeave"))
                Assert.Contains("not an address@x is not a valid Email Address!!!", boxes(0))
                Assert.Equal(0, external.Items.Count)
                For Each address As String In New String() {"carol@example.com", "dave@example.org"}
                    ' Each valid address is moved into the external list on leaving CC, and the
                    ' box is cleared.
                    cc.Text = address
                    Assert.Empty(fx.CloseBoxes(Sub() LocalServer.Raise(cc, "OnLeave")))
                Next
                Assert.Equal("", cc.Text)
                external.SelectedIndex = 1
                LocalServer.Raise(external, "OnDoubleClick")
                Assert.Equal(New Object() {"carol@example.com"}, external.Items.Cast(Of Object)().ToArray())
                ' Manual entry picks the user whose name starts with the text and adds it on leaving.
                Dim manual As TextBox = LocalServer.Find(f, "txtManual")
                manual.Text = "bob"
                LocalServer.Raise(manual, "OnLeave")
                ' The send-to entry is the user name padded to 11 characters, followed by
                ' "(EXTC.bob.SelbeRen)".
                Assert.Equal("bob".PadRight(11) & "(EXTC.bob.SelbeRen)", LocalServer.Find(f, "lstSendTo").Items(0).ToString())
                f.ListAddItem(Nothing, "outside-report.txt", attachment, 0)
                LocalServer.Find(f, "txtSubject").Text = "Outside hello"
                LocalServer.Find(f, "txtHeaderA").Text = "Section text"
                boxes = fx.CloseBoxes(Sub() CType(LocalServer.Find(f, "btnSend"), Button).PerformClick())
                Assert.Equal("SelbeRen Message|Message Sent Sucessfully...", boxes.Single())
                ' Waits up to 20 s for the recipient line; on failure the server output becomes
                ' the message.
                Assert.True(smtp.WaitFor("To: <carol@example.com>", 20), smtp.Output)
                ' Undoes quoted-printable soft line breaks ("=" at the end of a line) and the
                ' "=3D" escape for "=", so the markup can be matched whole.
                Dim mail As String = smtp.Output.Replace("=" & vbLf, "").Replace("=3D", "=")
                Assert.Contains("Subject: Outside hello", mail)
                ' The attachment is mailed as a link under PendingUploads on the fixture URL's
                ' host and port.
                Assert.Contains("<A href=""http://" & New Uri(fx.Url).Authority & "/PendingUploads/outside-report.txt"">", mail)
                Assert.Contains("Section A:  Section text", mail)
                ' The address removed from the list must not be mailed.
                Assert.DoesNotContain("dave@example.org", mail)
                ' SendExternal: the form's own client reaches the same server.
                Dim g As ComposeMailMessageForm = Compose("admin", "admin1")
                g.mySMTPs.FromAddress = "DoNotReply@mailhost.example" : g.mySMTPs.ToAddress = "erin@example.com"
                g.mySMTPs.Subject = "Sent by SendExternal" : g.mySMTPs.Body = "body"
                g.SendExternal()
                Assert.True(smtp.WaitFor("To: <erin@example.com>", 20), smtp.Output)
                g.Dispose()
                smtp.Dispose()                                  ' the server gone: each send tells of its failure
                g = Compose("admin", "admin1")
                Assert.Empty(fx.CloseBoxes(Sub() LocalServer.Open(g)))
                external = LocalServer.Find(g, "lstExternal")
                external.Items.Add("frank@example.com")
                boxes = fx.CloseBoxes(Sub() CType(LocalServer.Find(g, "btnSend"), Button).PerformClick())
                ' With the server gone, the send reports a failure box listing the recipient.
                Assert.StartsWith("SelbeRen Message|Message Failed to the Following Recipients:", boxes.Single())
                Assert.Contains("frank@example.com", boxes.Single())
                g.mySMTPs.FromAddress = "DoNotReply@mailhost.example" : g.mySMTPs.ToAddress = "erin@example.com"
                ' SendExternal does not show a box; its failure reaches the caller as an
                ' exception.
                Assert.ThrowsAny(Of Exception)(Sub() g.SendExternal())
                g.Dispose()
            Finally
                f.Dispose()
                File.Delete(attachment)
                ' A positive intMasterMsg means a message was stored; its file in PendingUploads,
                ' named by that id plus ".dll", is removed.
                If f.intMasterMsg > 0 Then File.Delete(Path.Combine(Application.StartupPath, "PendingUploads", f.intMasterMsg & ".dll"))
            End Try
        End Using
    End Sub
End Class

' A Debian python server (aiosmtpd, pyftpdlib) on a free loopback port, its output kept; plus small form helpers.
Friend Class LocalServer
    Implements IDisposable
    ''' <summary>
    ''' A free loopback port, found in the constructor and passed into the server's arguments.
    ''' </summary>
    Public ReadOnly Port As Integer
    Private ReadOnly proc As Process
    ''' <summary>
    ''' Output from both streams, guarded by its own lock.
    ''' </summary>
    Private ReadOnly text As New Text.StringBuilder()

    Public Sub New(ByVal arguments As String)
        ' Binding to port 0 makes the system pick a free port; its number is read and the listener
        ' released so the server can bind it through {0}.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' Python's -u keeps stdout and stderr unbuffered, so lines reach Output as the server
        ' writes them.
        Dim psi As New ProcessStartInfo("/usr/bin/python3", "-u " & String.Format(arguments, Port))
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True : psi.RedirectStandardError = True
        proc = Process.Start(psi)
        AddHandler proc.OutputDataReceived, AddressOf Received
        AddHandler proc.ErrorDataReceived, AddressOf Received
        proc.BeginOutputReadLine() : proc.BeginErrorReadLine()
        ' The server counts as started only when a TCP connect succeeds within 20 s; otherwise the
        ' test fails with its output.
        Assert.True(Pump(Function() Answers(), 20), "the server did not start: " & Output)
    End Sub

    Private Sub Received(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        ' The handlers run on other threads than the readers, hence the lock. At end of stream
        ' e.Data is Nothing, which adds just a line feed.
        SyncLock text
            text.Append(e.Data).Append(vbLf)
        End SyncLock
    End Sub

    Private Function Answers() As Boolean
        Try
            ' Connecting and closing at once only checks that the port accepts connections.
            Using c As New Sockets.TcpClient("127.0.0.1", Port)
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    Public ReadOnly Property Output() As String
        Get
            SyncLock text
                Return text.ToString()
            End SyncLock
        End Get
    End Property

    Public Function WaitFor(ByVal s As String, ByVal seconds As Integer) As Boolean
        ' Searches the whole output gathered so far, so text from any earlier line also matches.
        Return Pump(Function() Output.Contains(s), seconds)
    End Function

    ' Runs the message loop until the condition holds or the time is up.
    Public Shared Function Pump(ByVal condition As Func(Of Boolean), ByVal seconds As Double) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        ' The condition is tested before the deadline, so a condition already true returns True
        ' even with seconds 0.
        Do Until condition()
            If Now > until Then Return False
            ' DoEvents keeps forms, timers and marshalled callbacks on the test thread running
            ' while waiting, with 20 ms pauses.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' Shows a form and raises its Activated event, which Xvfb without a window manager never raises.
    Public Shared Sub Open(ByVal f As Form)
        f.Show()
        Raise(f, "OnActivated")
    End Sub

    Public Shared Function Find(ByVal f As Control, ByVal name As String) As Object
        ' Searches nested controls too and returns the first match; a missing name throws.
        Return f.Controls.Find(name, True)(0)
    End Function

    ' Raises a control's event through its protected On... method, as a user's action would.
    Public Shared Sub Raise(ByVal c As Control, ByVal method As String)
        ' The method must be a non-public instance method taking one EventArgs argument, which
        ' gets EventArgs.Empty.
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Errors are swallowed, so a second Dispose, as when a test disposes inside its Using
            ' block, does not throw; the wait for exit lasts up to 5 s.
            proc.Kill()
            proc.WaitForExit(5000)
        Catch
        End Try
    End Sub
End Class
