' The FTP dialogs, opened with an FtpClient against pyftpdlib: ConnectionForm connects with its fields (after its
' checks), FtpCommandForm traces each command and reply. ConnectionForm's Cancel ends the process: left untested.
Imports ComponentSpace.Ftp
Imports WelreLix

<Collection("App")>
Public Class FtpDialogTests
    ''' <summary>
    ''' Shared app fixture; only its FtpRoot, the directory the FTP server serves, and CloseBoxes
    ''' are used here. Each CloseBoxes result is read as a list of "caption|text" strings.
    ''' </summary>
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds and shows a ConnectionForm with its four text boxes filled in the order server, port,
    ''' user name, password. The client gets the form as its SynchronizingObject before the form
    ''' gets the client.
    ''' </summary>
    Private Function Dialog(ByVal client As FtpClient, ByVal server As String, ByVal port As String, ByVal user As String, ByVal password As String) As ConnectionForm
        Dim f As New ConnectionForm()
        client.SynchronizingObject = f
        f.FtpClient = client
        Dim values() As String = {server, port, user, password}
        Dim names() As String = {"textBoxServerAddress", "textBoxPort", "textBoxUserName", "textBoxPassword"}
        For i As Integer = 0 To 3
            CType(LocalServer.Find(f, names(i)), TextBox).Text = values(i)
        Next
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Clicks Connect, then pumps until the form is disposed or hidden or the time runs out. With
    ''' seconds 0 the condition is checked only once, so a rejected field returns at once with the
    ''' form still shown.
    ''' </summary>
    Private Function Connect(ByVal f As ConnectionForm, Optional ByVal seconds As Integer = 20) As List(Of String)
        Return fx.CloseBoxes(Sub()
                                 CType(LocalServer.Find(f, "buttonConnect"), Button).PerformClick()
                                 LocalServer.Pump(Function() f.IsDisposed OrElse Not f.Visible, seconds)
                             End Sub)
    End Function

    <Fact>
    Public Sub ConnectionFormConnectsAfterItsChecks()
        Using ftp As New LocalServer("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d """ & fx.FtpRoot & """ -u ftpuser -P FTP_PASSWORD")
            Dim p As String = ftp.Port.ToString()
            ' Each row holds the server, port, user and the expected message. In "2l" the second
            ' character is the letter l, so the port is not a positive integer.
            Dim cases(,) As String = {{"", p, "ftpuser", "A server address is required."}, {"127.0.0.1", "", "ftpuser", "A port number is required."},
                                      {"127.0.0.1", p, "", "A user name is required."}, {"127.0.0.1", "2l", "ftpuser", "The port number must be a positive integer."}}
            For i As Integer = 0 To cases.GetUpperBound(0)
                Using client As New FtpClient(), f As ConnectionForm = Dialog(client, cases(i, 0), cases(i, 1), cases(i, 2), "FTP_PASSWORD")
                    ' Single() demands exactly one box per rejected case; the form stays up and
                    ' the client never connects.
                    Assert.Contains(cases(i, 3), Connect(f, 0).Single())
                    Assert.True(f.Visible)
                    Assert.False(client.Connected)
                End Using
            Next
            Using client As New FtpClient(), f As ConnectionForm = Dialog(client, "127.0.0.1", p, "ftpuser", "wrong")
                ' A wrong password gets past the form's checks and fails at the server, which
                ' gives one box with this caption and text.
                Assert.StartsWith("Test FTP|The connection failed.", Connect(f).Single())
                Assert.False(client.Connected)
            End Using
            Using client As New FtpClient(), f As ConnectionForm = Dialog(client, "127.0.0.1", p, "ftpuser", "FTP_PASSWORD")
                ' A good login shows no box and hides the form.
                Assert.Empty(Connect(f))
                Assert.False(f.Visible)
                Assert.True(client.Connected)
                client.Disconnect()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FtpCommandFormTracesTheSession()
        Using ftp As New LocalServer("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d """ & fx.FtpRoot & """ -u ftpuser -P FTP_PASSWORD")
            Using client As New FtpClient(), f As New FtpCommandForm(client, True)
                client.SynchronizingObject = f
                f.Show()
                client.Connect("127.0.0.1", ftp.Port, "ftpuser", "FTP_PASSWORD")
                Dim box As TextBox = LocalServer.Find(f, "textBox")
                ' FTP reply 230 means the login succeeded; on timeout the box's text becomes the
                ' failure message.
                Assert.True(LocalServer.Pump(Function() box.Text.Contains("230"), 10), box.Text)
                Assert.Contains("USER ftpuser", box.Text)
                f.Close()
                ' The trace is captured after Close so the test can show that the disconnect's
                ' exchange, pumped for half a second, is no longer appended.
                Dim closedText As String = box.Text
                client.Disconnect()
                LocalServer.Pump(Function() False, 0.5)
                Assert.Equal(closedText, box.Text)
            End Using
        End Using
    End Sub
End Class
