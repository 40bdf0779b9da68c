' Sign-on (SignonPage): required fields, wrong password, saved entries, second copy; with the helpers the status,
' main window and user administration tests share.
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports SelbeRen_Email
Imports WelreLix

' The helpers of the sign-on, status/main window and user administration tests (their base class).
Public MustInherit Class SessionTests
    Protected ReadOnly fx As AppFixture
    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Protected Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    ' A designer part (Friend WithEvents) or field of a form.
    Protected Shared Function Part(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Any)
        If p IsNot Nothing Then Return p.GetValue(o, Nothing)
        Return o.GetType().GetField(name, Any).GetValue(o)
    End Function

    ' Runs a form's private handler as its control would (a timer's Tick, ...).
    Protected Shared Sub Raise(ByVal o As Object, ByVal handler As String)
        o.GetType().GetMethod(handler, Any).Invoke(o, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ' The OvalButton raises Click on mouse up.
    Protected Shared Sub Press(ByVal button As Control)
        GetType(Control).GetMethod("OnMouseUp", Any).Invoke(button, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    Protected Shared Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' Waits (bounded) until the player stand-in of a form was given a file ending so (set from a worker thread).
    Protected Shared Function Played(ByVal f As Form, ByVal ending As String) As Boolean
        Dim until As Date = Now.AddSeconds(5)
        Do Until Part(Part(f, "Player1"), "URL").ToString.EndsWith(ending) OrElse Now > until
            Pump(50)
        Loop
        Return Part(Part(f, "Player1"), "URL").ToString.EndsWith(ending)
    End Function

    ' Answers each InputBox with the next text (then closes message boxes as fx.CloseBoxes does).
    Protected Function Answer(ByVal action As Action, ByVal ParamArray texts() As String) As List(Of String)
        Dim queue As New Queue(Of String)(texts)
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   Dim boxes = f.Controls.OfType(Of TextBox)()
                                   If f.Modal AndAlso f.GetType() Is GetType(Form) AndAlso boxes.Any() AndAlso queue.Count > 0 Then
                                       boxes.First().Text = queue.Dequeue()
                                       f.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Return fx.CloseBoxes(action)
        Finally
            t.Dispose()
        End Try
    End Function

    Protected Function NewPage() As SignonPage
        ' SignonPage_Load ends the process for a second copy or no connection: check both first.
        Assert.True(fx.WaitAlone(), "another process runs under this test host's name")
        Dim listener As New TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        fx.SetSetting("FtpServer", "127.0.0.1")      ' the status window's FTP connect is refused on a closed port
        fx.SetSetting("FtpPort", CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
        listener.Stop()
        Dim page As SignonPage = fx.NewMainForm()
        Assert.Empty(fx.CloseBoxes(Sub() page.Show()))
        Return page
    End Function

    ' Fills the page and presses Sign On; returns the boxes shown.
    Protected Function Submit(ByVal page As SignonPage, ByVal acct As String, ByVal user As String, ByVal password As String) As List(Of String)
        Part(page, "txtAcct").Text = acct
        Part(page, "txtUser").Text = user
        Part(page, "txtPassword").Text = password
        Return fx.CloseBoxes(Sub() Press(Part(page, "btnSignon")))
    End Function

    ' Signs on from a new page as the program does; returns the main window (its frmStatus the status window), their
    ' timers stopped (the tests run the Tick handlers themselves).
    Protected Function SignOn(ByVal user As String, ByVal password As String) As DORLAZAMain
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim page As SignonPage = NewPage()
        Assert.Empty(Submit(page, "1111111111", user, password))
        Dim main As DORLAZAMain = Application.OpenForms.OfType(Of DORLAZAMain)().Single(Function(f) Not before.Contains(f))
        Pump(300)
        For Each t As String In {"timerCheckMail", "TimerCheckUpDown"}
            Part(main.frmStatus, t).Stop()
        Next
        Part(main, "timerCheckMail").Stop()
        page.Close()
        Return main
    End Function

    ' Closes the main and status windows without their End (FormClosing/Closed handlers unhooked first).
    Protected Shared Sub Shut(ByVal ParamArray forms() As Form)
        For Each f As Form In forms
            If f Is Nothing OrElse f.IsDisposed Then Continue For
            For Each m As MethodInfo In f.GetType().GetMethods(Any Or BindingFlags.DeclaredOnly)
                For Each ev As String In {"FormClosing", "Closed"}
                    If m.Name.EndsWith("_" & ev) Then
                        Dim e As EventInfo = GetType(Form).GetEvent(ev)
                        e.RemoveEventHandler(f, [Delegate].CreateDelegate(e.EventHandlerType, f, m))
                    End If
                Next
            Next
            Dim ftp As FieldInfo = f.GetType().GetField("theFtpClient", Any)
            If ftp IsNot Nothing Then CType(ftp.GetValue(f), ComponentSpace.Ftp.FtpClient).SynchronizingObject = Nothing
            f.Close()
        Next
    End Sub

    Protected Shared Function Service() As Object
        Return Activator.CreateInstance(GetType(wsEmail.AddUser).Assembly.GetType("WelreLix.wsEmail.DORLAZAWebService"))
    End Function

    ' A user of the account made for one test through the stand-in (and removed with Drop).
    Protected Shared Sub AddUser(ByVal name As String, ByVal password As String, ByVal fullName As String, ByVal type As Integer, ByVal status As Integer)
        Dim u As New wsEmail.AddUser
        u.strUserName = name : u.strUserPassword = password : u.strFullName = fullName : u.intUserType = type : u.intStatus = status
        Assert.True(Service().NewAddUser("test", "1111111111", u))
    End Sub

    Protected Shared Sub Drop(ByVal ParamArray names() As String)
        For Each name As String In names
            Dim u As New wsEmail.AddUser
            u.strUserName = name
            Service().DeleteUser("test", "1111111111", u)
        Next
    End Sub
End Class

<Collection("App")>
Public Class SignonTests
    Inherits SessionTests

    Public Sub New(ByVal fx As AppFixture)
        MyBase.New(fx)
    End Sub

    <Fact>
    Public Sub RefusesMissingFieldsAndWrongPasswords()
        Dim page As SignonPage = NewPage()
        Try
            Assert.Equal({"SelbeRen Error|Account Number Required!!!"}, Submit(page, " ", "bob", "bob1"))
            Assert.Equal({"SelbeRen Error|User Name Required!!!"}, Submit(page, "1111111111", "", "bob1"))
            Assert.Equal({"SelbeRen Error|Password Required!!!"}, Submit(page, "1111111111", "bob", ""))
            Assert.Equal(0, page.intFail)
            ' Two wrong passwords are refused and counted; the third would end the program (intFail = 3 -> End).
            For i As Integer = 1 To 2
                Assert.Equal({"SelbeRen Error|Invalid Credentials.  Unable to Log you on at this time..."}, Submit(page, "1111111111", "bob", "wrong"))
                Assert.Equal(i, page.intFail)
            Next
            Assert.True(page.Visible)
            Assert.True(Part(page, "btnSignon").Enabled)
            Assert.Empty(Application.OpenForms.OfType(Of DORLAZAMain)().Where(Function(f) f.Visible))
        Finally
            page.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SignsOnAndSavedEntriesComeBackAtTheNextStart()
        Dim saved As String = Path.Combine(Application.StartupPath, "DORLAZAData.dll")
        Dim page As SignonPage = NewPage()
        Dim main As DORLAZAMain = Nothing
        Try
            For Each box As String In {"cbSaveAcct", "cbSaveUserID", "cbSavePassword"}
                Part(page, box).Checked = True
            Next
            Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            Assert.Empty(Submit(page, "1111111111", "bob", "bob1"))
            main = Application.OpenForms.OfType(Of DORLAZAMain)().Single(Function(f) Not before.Contains(f))
            ' The page hides; the status window (handed the main window and the password) shows the main window.
            Assert.False(page.Visible)
            Dim status As StatusForm = Assert.IsType(Of StatusForm)(main.frmStatus)
            Assert.True(status.Visible)
            Assert.True(main.Visible)
            Assert.Same(main, status.frmPassed)
            Assert.Equal("bob1", status.strPassword)
            Assert.Equal("bob1", main.strPassword)
            Assert.True(File.Exists(saved))
            page.Close()
            Shut(main, status)

            ' The next start fills the saved account, user and password back in.
            page = NewPage()
            Assert.Equal("1111111111", Part(page, "txtAcct").Text)
            Assert.Equal("bob", Part(page, "txtUser").Text)
            Assert.Equal("bob1", Part(page, "txtPassword").Text)
            Assert.True(Part(page, "cbSavePassword").Checked)
            ' Nothing ticked: the saved file goes.
            For Each box As String In {"cbSaveAcct", "cbSaveUserID", "cbSavePassword"}
                Part(page, box).Checked = False
            Next
            before = New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            Assert.Empty(Submit(page, "1111111111", "bob", "bob1"))
            main = Application.OpenForms.OfType(Of DORLAZAMain)().Single(Function(f) Not before.Contains(f))
            Assert.False(File.Exists(saved))
        Finally
            page.Close()
            Pump(300)
            If main IsNot Nothing Then Shut(main, main.frmStatus)
            File.Delete(saved)
        End Try
    End Sub

    <Fact>
    Public Sub SecondCopyIsRefused()
        ' Another process under this one's name (a copy of sleep: under mono another mono program is listed as "mono-sgen"):
        ' PrevInstance, which sends SignonPage_Load to "already running" and End, answers True; alone again, False.
        Dim page As SignonPage = NewPage()
        page.Close()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "app-copy-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim exe As String = Path.Combine(dir, Process.GetCurrentProcess().ProcessName)
        File.Copy("/bin/sleep", exe)
        Dim other As Process = Process.Start(exe, "30")
        Try
            Assert.True(page.PrevInstance())
        Finally
            other.Kill()
            other.WaitForExit(5000)
            Directory.Delete(dir, True)
        End Try
        Assert.True(fx.WaitAlone(30))
        Assert.False(page.PrevInstance())
    End Sub
End Class
