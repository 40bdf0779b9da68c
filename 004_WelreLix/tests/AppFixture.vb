' Shared fixture of the program's tests: the xunit collection "App".
'
' Use it from a test class of this project:
'     <Collection("App")>
'     Public Class SomeJobTests
'         Private ReadOnly fx As AppFixture
'         Public Sub New(ByVal fx As AppFixture)
'             Me.fx = fx
'         End Sub
'         ...
'     End Class
' The tests of the collection run one after another on one fixture, so forms and settings never race.
'
' Once for the collection it starts the web-service stand-in (stubs/MailService, copied beside the tests with its
' seed.xml) as a child process under mono on a free loopback port, with a fresh FTP root folder (fx.FtpRoot, holding
' PendingUploads and debug), and points the program at it: My.Settings' WelreLix_wsEmail_GetCustomer (the SOAP
' service) and FileServer (the attachment links), and WebRequest.DefaultWebProxy (the www.google.com check and the
' error-report service). It stops the stand-in at the end. The stand-in keeps its state across the tests.
'   fx.Url             the stand-in's base address, e.g. http://127.0.0.1:40123/
'   fx.SetSetting(n,v) sets any My.Settings entry, e.g. FtpServer/FtpPort or SmtpServer/SmtpPort for a server a
'                      test starts itself (pyftpdlib on fx.FtpRoot, aiosmtpd; /usr/bin/python3, free port, stopped)
'   fx.NewMainForm()   the form My.Application's OnCreateMainForm makes, as the program starts
'   fx.WaitAlone()     waits (bounded) until no other process has this one's name; False if one still does
'   fx.CloseBoxes(a)   runs a, closing (with the given answer, OK by default) each message box it opens; returns
'                      "caption|text" of each
' Under mono, Application.StartupPath is the test host's folder (the SDK's TestHostNetFramework), not this one: the
' fixture gives it the folders the program expects beside itself (Pics, Sounds, PendingUploads, Update, copied from
' here) where they are missing, and removes those it made at the end. The test host's process name is shared by the
' test hosts of the other test projects, which dotnet test runs in parallel: SignonPage.PrevInstance sees them.
' Keep clear of `End`: it ends the test process. Check first what would take a form there (for the sign-on page:
' PrevInstance, IsConnectionAvailable), and answer boxes so that the code goes another way.
Imports System.Configuration
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text.RegularExpressions

<CollectionDefinition("App")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class

Public Class AppFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Public ReadOnly FtpRoot As String
    Private ReadOnly service As Process
    Private ReadOnly made As New List(Of String)
    Private ReadOnly appAssembly As Assembly = GetType(SelbeRen_Email.SignonPage).Assembly

    Public Sub New()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        FtpRoot = Path.Combine(Path.GetTempPath(), "app-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(FtpRoot, "PendingUploads"))
        Directory.CreateDirectory(Path.Combine(FtpRoot, "debug"))
        ' Mono's file dialogs open in the last folder they saw (~/.mono/mwf_config), else on the desktop; a folder gone since
        ' (a test's temporary one) and no desktop folder make them stop on a "does not exist" box before they show.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        For Each name As String In New String() {"Pics", "Sounds", "PendingUploads", "Update"}
            Dim target As String = Path.Combine(Application.StartupPath, name)
            If Not Directory.Exists(target) Then
                Directory.CreateDirectory(target)
                made.Add(target)
                For Each f As String In Directory.GetFiles(Path.Combine(dir, name))
                    File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
                Next
            End If
        Next
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(dir, "MailService.exe") & """ 0 """ & FtpRoot & """ """ & Path.Combine(dir, "seed.xml") & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        service = Process.Start(psi)
        Dim firstLine = service.StandardOutput.ReadLineAsync()
        If Not firstLine.Wait(30000) OrElse firstLine.Result Is Nothing Then
            Dispose()
            Throw New InvalidOperationException("the web-service stand-in did not start: " & service.StandardError.ReadToEnd())
        End If
        Url = "http://127.0.0.1:" & Regex.Match(firstLine.Result, ":(\d+)/").Groups(1).Value & "/"
        SetSetting("WelreLix_wsEmail_GetCustomer", Url & "DORLAZAWebService.asmx")
        SetSetting("FileServer", New Uri(Url).Authority)
        WebRequest.DefaultWebProxy = New WebProxy(Url)
        ' The program's windows wait for the other test projects' hosts (one display): none covers a window they read.
        WaitAlone()
    End Sub

    Public Sub SetSetting(ByVal name As String, ByVal value As Object)
        Dim settings As ApplicationSettingsBase = appAssembly.GetType("My.MySettings").GetProperty("Default").GetValue(Nothing, Nothing)
        settings(name) = value
    End Sub

    Public Function NewMainForm() As Form
        Dim t As Type = appAssembly.GetType("My.MyApplication")
        Dim app As Object = Activator.CreateInstance(t)
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        t.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Return t.GetProperty("MainForm", flags).GetValue(app, Nothing)
    End Function

    Public Function WaitAlone(Optional ByVal seconds As Integer = 300) As Boolean
        Dim name As String = Process.GetCurrentProcess().ProcessName
        Dim until As Date = Now.AddSeconds(seconds)
        Do While Process.GetProcessesByName(name).Length > 1 AndAlso Now < until
            Threading.Thread.Sleep(500)
        Loop
        Return Process.GetProcessesByName(name).Length = 1
    End Function

    Public Function CloseBoxes(ByVal action As Action, Optional ByVal answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Timer()
        closer.Interval = 100
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                                        If f.Modal AndAlso f.GetType().Name = "MessageBoxForm" Then
                                            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                            seen.Add(f.Text & "|" & If(text Is Nothing, "", text.GetValue(f)))
                                            f.DialogResult = answer
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            closer.Dispose()
        End Try
        Return seen
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Not service.HasExited Then service.Kill()
            service.WaitForExit(5000)
        Catch
        End Try
        For Each folder As String In made.Concat({FtpRoot})
            Try
                Directory.Delete(folder, True)
            Catch
            End Try
        Next
    End Sub
End Class
