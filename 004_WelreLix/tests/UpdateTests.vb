' Forced update: when the service's version differs from the program's, Yes downloads debug\debug.exe by FTP
' with progress. The test stops short of OnDownloadCompleted (it starts the program and ends the process) and of
' FormClosing (End), and checks the download instead. No and Cancel end the process: left untested.
Imports System.IO
Imports System.Reflection
Imports ComponentSpace.Ftp
Imports WelreLix

''' <summary>
''' Shares the App collection, so this runs serially with the other window tests that change the
''' same FTP settings.
''' </summary>
<Collection("App")>
Public Class UpdateTests
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    ' Takes the form's own handler off one of its events (the caller keeps the process alive that way).
    Friend Shared Sub Unhook(ByVal source As Object, ByVal eventName As String, ByVal target As Object, ByVal handler As String)
        ' CreateDelegate binds the named instance method to target. RemoveEventHandler removes a
        ' handler only when the delegate is equal, with the same target and method, so both must
        ' match what the form hooked up.
        Dim ev As EventInfo = source.GetType().GetEvent(eventName)
        ev.RemoveEventHandler(source, [Delegate].CreateDelegate(ev.EventHandlerType, target, handler))
    End Sub

    ''' <summary>
    ''' Works as SessionTests.Part does: it tries a property of that name first, then falls back to
    ''' a field. It is Friend Shared so it can be used without inheriting SessionTests.
    ''' </summary>
    Friend Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = o.GetType().GetProperty(name, flags)
        Return If(p IsNot Nothing, p.GetValue(o, Nothing), o.GetType().GetField(name, flags).GetValue(o))
    End Function

    <Fact>
    Public Sub ANewerVersionIsDownloadedByFtp()
        ' VB array bounds are inclusive, so this is 40001 bytes. The fixed seed 9 makes the file
        ' the same on every run, and the byte-for-byte compare below relies on that.
        Dim program(40000) As Byte
        Call New Random(9).NextBytes(program)
        File.WriteAllBytes(Path.Combine(fx.FtpRoot, "debug", "debug.exe"), program)
        Dim target As String = Path.Combine(Application.StartupPath, "Update", "debug.exe")
        File.Delete(target)
        ' Starts a local FTP server on the port LocalServer picks, serving fx.FtpRoot with write
        ' access. The settings that follow point the status form at it.
        Using ftp As New LocalServer("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d """ & fx.FtpRoot & """ -u ftpuser -P FTP_PASSWORD")
            fx.SetSetting("FtpServer", "127.0.0.1")
            fx.SetSetting("FtpPort", ftp.Port)
            Dim sf As New StatusForm()
            sf.strAcct = "1111111111" : sf.strUser = "admin" : sf.strPassword = "admin1" : sf.frmPassed = New Form()
            ' A version different from the service's is what makes the status form ask for the
            ' update.
            sf.strVersion = "2.1.14"
            ' StatusForm_FormClosing ends the process, so it is taken off before the form can
            ' close.
            Unhook(sf, "FormClosing", sf, "StatusForm_FormClosing")
            Dim client As FtpClient = Member(sf, "theFtpClient")
            ' OnDownloadCompleted starts the program and ends the process. The test removes it and
            ' hooks its own handler, which only sets done.
            Unhook(client.RemoteFile, "DownloadCompleted", sf, "OnDownloadCompleted")
            Dim done As Boolean = False
            AddHandler client.RemoteFile.DownloadCompleted, Sub(s, e) done = True
            Try
                ' The extra DialogResult.Yes answers the update prompt Yes, which starts the
                ' download.
                Dim boxes As List(Of String) = fx.CloseBoxes(Sub()
                                                                 sf.Show()
                                                                 ' The timers are stopped right after Show, so no
                                                                 ' further ticks run while the download is awaited.
                                                                 Member(sf, "timerCheckMail").Stop()
                                                                 Member(sf, "TimerCheckUpDown").Stop()
                                                                 ' Pumps messages until done is set, bounded by the
                                                                 ' limit of 20. If the download never completes, the
                                                                 ' assert fails with "no download".
                                                                 Assert.True(LocalServer.Pump(Function() done, 20), "no download")
                                                             End Sub, DialogResult.Yes)
                Assert.Equal("WelreLix Message|You need to Install an Updated Version to Use This Program!!!!  Do you want to do this now?", boxes(0))
                Assert.Equal(program, File.ReadAllBytes(target))
                ' The form stays disabled while a download runs.
                Assert.False(sf.Enabled, "status form enabled")
                Assert.StartsWith("Download in Progress: Downloading Debug.exe - 40 of ", sf.Text)
            Finally
                ' The tray icon is hidden before disposal so it does not stay in the notification
                ' area after the test.
                Member(sf, "NotifyIcon1").Visible = False
                sf.frmPassed.Dispose()
                sf.Dispose()
                File.Delete(target)
            End Try
        End Using
    End Sub
End Class
