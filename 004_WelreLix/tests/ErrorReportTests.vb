' Error reports: an On Error handler's call to SoundBytesErrorClass mails support through the BriravelEmail
' service (the stand-in records it in <ftproot>/errormail.txt); ThreadExceptionHandler shows its dialog.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading

<Collection("App")>
Public Class ErrorReportTests
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    Private ReadOnly Property Mail() As String
        Get
            Dim p As String = Path.Combine(fx.FtpRoot, "errormail.txt")
            Return If(File.Exists(p), File.ReadAllText(p), "")
        End Get
    End Property

    <Fact>
    Public Sub AFailedSignOnIsReportedToSupport()
        Dim page As New SelbeRen_Email.SignonPage()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' The mail service answers nowhere (a closed loopback port, not through the proxy); the report goes on.
        Dim closed As New Sockets.TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        Dim nowhere As String = "http://127.0.0.1:" & CType(closed.LocalEndpoint, IPEndPoint).Port & "/"
        fx.SetSetting("WelreLix_wsEmail_GetCustomer", nowhere & "x.asmx")
        closed.Stop()
        WebRequest.DefaultWebProxy = New WebProxy(fx.Url, True)
        Try
            Dim signOn As Action = Sub() GetType(SelbeRen_Email.SignonPage).GetMethod("checksignon", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(page, New Object() {"1111111111", "admin", "admin1"})
            Dim boxes As List(Of String) = fx.CloseBoxes(signOn)
            Assert.StartsWith("SoundBytes Enterprise Error Message|The following Error Occured while attempting to access the Database:", boxes.Single())
            Assert.Contains("To: support@mail.example" & vbCrLf & "Subject: SoundBytes Enterprise Unanticipated Error Notification", Mail)
            Assert.Contains("This error occured in:  SignonPage Module:  Int32 checksignon(", Mail)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is WelreLix.SoundBytesMessageForm)
            ' The report cannot be sent either: the box is shown all the same, the wait form goes, nothing escapes.
            WebRequest.DefaultWebProxy = New WebProxy(nowhere, True)
            Assert.StartsWith("SoundBytes Enterprise Error Message|The following Error Occured", fx.CloseBoxes(signOn).Single())
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is WelreLix.SoundBytesMessageForm)
        Finally
            WebRequest.DefaultWebProxy = proxy
            fx.SetSetting("WelreLix_wsEmail_GetCustomer", fx.Url & "DORLAZAWebService.asmx")
            page.Dispose()
        End Try
        ' Errors the handler only passes over are neither shown nor mailed.
        Dim before As String = Mail
        Try
            Dim o As Object = Nothing
            o.ToString()
        Catch ex As NullReferenceException
            Dim result As Integer
            Assert.Empty(fx.CloseBoxes(Sub() result = New WelreLix.SoundBytesErrorClass().stdErrorHandler("Form", "Method", "91")))
            Assert.Equal(1, result)
        End Try
        Assert.Equal(before, Mail)
        ' The wait form shows its message (centred in its label).
        Using wait As New WelreLix.SoundBytesMessageForm()
            wait.Show()
            Dim label As Drawing.Rectangle = wait.Controls("lblMessage").Bounds
            Assert.True(wait.ClientRectangle.Contains(label.Left + label.Width \ 2, label.Top + label.Height \ 2), wait.ClientRectangle.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub AnUnhandledExceptionIsShownInTheDialog()
        Dim handlerType As Type = GetType(SelbeRen_Email.SignonPage).Assembly.GetType("WelreLix.ThreadExceptionHandler")
        Dim handler As Object = Activator.CreateInstance(handlerType)
        Dim e As New ThreadExceptionEventArgs(New InvalidOperationException("the mailbox went away"))
        Dim boxes As List(Of String) = fx.CloseBoxes(Sub() handlerType.GetMethod("Application_ThreadException").Invoke(handler, New Object() {Nothing, e}), DialogResult.Ignore)
        Assert.StartsWith("Application Error|Unhandled Exception:" & vbCrLf & vbCrLf & "the mailbox went away", boxes.Single())
    End Sub
End Class
