Imports System.Threading
Imports System.IO

Namespace WelreLix
    ''' <summary>
    ''' Small status window for the mail client. Two timers drive it: one polls mail counts, the
    ''' threat level and connectivity, and the other sends pending attachment files over FTP. A
    ''' single asynchronous FTP client handles every upload, download and self-update, and each
    ''' completion event starts the next step.
    ''' </summary>
    Public Class StatusForm
        Public strVersion As String
        Public strCompanyID As String
        Public intShowFTP As Integer
        Public strAcct As String
        ''' <summary>
        ''' The last "new" mail count seen. timerCheckMail_Tick compares the fresh count against it
        ''' to decide whether to play the new-mail sound, then overwrites it.
        ''' </summary>
        Public intKeepNew As Integer
        Public strUser As String
        Public strPassword As String
        Public strUserID As String
        Public strUserLevel As String
        Public intDontWorry As Integer
        ''' <summary>
        ''' A new inbox window is opened only while this is Nothing.
        ''' </summary>
        Public frmInbox As MailInbox
        Private ftpCommandForm As FtpCommandForm
        Public intFail As Integer = 0
        ''' <summary>
        ''' The main window. It is shown and enabled together with this form and hidden while a
        ''' compose or inbox window is open. The menu handlers cast it to
        ''' SelbeRen_Email.DORLAZAMain, so it must be that type.
        ''' </summary>
        Public frmPassed As Form
        Public frmCompose As ComposeMailMessageForm
        Const parentDirectoryImageIndex As Integer = 0
        Const directoryImageIndex As Integer = 1
        Const softLinkImageIndex As Integer = 2
        Const fileImageIndex As Integer = 3
        Const parentDirectory As String = ".."

        Dim ftpClient As New ComponentSpace.Ftp.FtpClient()

        ''' <summary>
        ''' The one FTP client that every connect, upload, download and abort in this form goes
        ''' through. Its completion handlers share the flag fields below to decide what to do next.
        ''' </summary>
        Private theFtpClient As New ComponentSpace.Ftp.FtpClient()
        Private autoPromptedToConnect As Boolean
        Private currentRemotePathName As String
        ''' <summary>
        ''' True while a transfer or abort is in flight. OnDataTransferred draws progress only while
        ''' it is set, and each completion handler clears it first.
        ''' </summary>
        Private busy As Boolean
        ''' <summary>
        ''' The transfer description, file name and total size are only used to build the progress
        ''' text. The total is the divisor for the percentage.
        ''' </summary>
        Private transferType As String
        Private transferFile As String
        Private bytesToTransfer As Long
        ''' <summary>
        ''' OnDownloadCompleted runs its finishing step only while this is 0, and resets it to 0
        ''' when the handler ends.
        ''' </summary>
        Public intonce As Integer
        Public myComputer As String = (System.Net.Dns.GetHostName().ToString)
        ''' <summary>
        ''' Lines taken from an upload list file by GetFileContents. OnUploadCompleted consumes them
        ''' from the front, one upload per completion.
        ''' </summary>
        Public alPendingUploads As New ArrayList
        ''' <summary>
        ''' Lines of the downloaded list whose user field matches strUser, collected by
        ''' GetFileContents2. OnDownloadCompleted consumes them from the front.
        ''' </summary>
        Public alPendingDownloads As New ArrayList
        ''' <summary>
        ''' Above 0 while an upload pass is running. TimerCheckUploads_Tick sets it to 1, and the
        ''' last upload completion sets it back to 0.
        ''' </summary>
        Public intUploadAttachments As Integer = 0
        ''' <summary>
        ''' When above 0, OnConnectCompleted downloads the user's list file and then clears this
        ''' flag.
        ''' </summary>
        Public intDownloadAttachments As Integer = 0
        Public strRemoteName As String
        ''' <summary>
        ''' Set to 1 when an upload pass finishes and set back to 0 when the upload timer ticks.
        ''' </summary>
        Public intSendFileList As Integer
        ''' <summary>
        ''' Transfer mode. 0 means a download completion parses the user's list file, after which
        ''' the mode is set to 2. 1 means a self-update is running: a failed connect ends the
        ''' program, and a finished download launches the updater.
        ''' </summary>
        Public intUpdate As Integer
        ''' <summary>
        ''' Path that playSound plays. It is read when the posted call runs, not when the thread
        ''' starts.
        ''' </summary>
        Public strPlayFile As String = ""
        ''' <summary>
        ''' First-tick flag for the mail timer. The welcome sound and the switch to the longer
        ''' interval happen once.
        ''' </summary>
        Public intCheckComplete As Integer = 0
        Public intFirstLoad As Integer = 0
        Public intReposition As Integer = 1
        ''' <summary>
        ''' Makes the end-of-pass work in OnUploadCompleted run once per pass. It is reset to 0 when
        ''' the handler leaves normally or through its error path.
        ''' </summary>
        Public intdoonce As Integer = 0

        Public Sub New()
            MyBase.New()

            InitializeComponent()

            ' With the form as synchronizing object, the client raises its completion events on
            ' the form's thread, so the handlers can touch controls directly.
            theFtpClient.SynchronizingObject = Me
            ' Handlers are attached before Load calls Connect, so the first connect completion is
            ' never missed.
            AddHandler theFtpClient.AbortCompleted, AddressOf OnAbortCompleted
            AddHandler theFtpClient.ConnectCompleted, AddressOf OnConnectCompleted
            AddHandler theFtpClient.RemoteFile.UploadCompleted, AddressOf OnUploadCompleted
            AddHandler theFtpClient.RemoteFile.DownloadCompleted, AddressOf OnDownloadCompleted
            AddHandler theFtpClient.RemoteFile.DataTransferred, AddressOf OnDataTransferred
        End Sub

        Private Sub playSound()
            Dim tb1 As Integer = 0
            ' Started on a worker thread by timerCheckMail_Tick: the player is used on the form's thread only.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New MethodInvoker(AddressOf playSound))
                Return
            End If
            ' strPlayFile is read at this moment. If another assignment happens before a posted
            ' call runs, the later file is the one that plays.
            Player1.URL = strPlayFile
            Player1.Ctlcontrols.play()
        End Sub


        Private Sub StatusForm_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
            ' Load disables this form during an update download. Becoming enabled again brings
            ' back both this form and the main window.
            If Me.Enabled = True Then
                frmPassed.Enabled = True
                frmPassed.Show()
                Me.Show()
            End If
        End Sub

        Private Sub StatusForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            Try
                ' The tray menus are closed and the icon disposed so the tray icon does not stay
                ' behind. End then stops the whole process. The empty Catch swallows failures such
                ' as a missing menu.
                Me.NotifyIcon1.ContextMenuStrip.Close()
                Me.ContextMenuStrip1.Close()
                Me.NotifyIcon1.Dispose()
                End
            Catch
            End Try
        End Sub

        Private Sub StatusForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim intCheck As Integer
            Dim intAll As Integer
            Dim wsDORLAZA As New wsEmail.DORLAZAWebService
            ' The server's version string is fetched first and compared with strVersion at the end
            ' of Load.
            Dim strReturn As String = wsDORLAZA.GetVersion("WEB_SERVICE_KEY")
            Dim strTerror As String
            ' strUser must be set before the form loads. It is lowercased here so later
            ' comparisons, such as the user field in GetFileContents2, match regardless of case.
            strUser = strUser.ToLower
            TimerCheckUpDown.Enabled = True
            TimerCheckUpDown.Start()
            Dim presentationArea As Rectangle = SystemInformation.WorkingArea
            ' The form's right edge is placed at the working area's right edge. For example, a
            ' working area 1920 wide from 0 and a form 300 wide give x = 1620. The form sits at
            ' the top because 0 is used for Y.
            Dim x As Integer = presentationArea.Left + presentationArea.Width - Me.Width
            Dim y As Integer = presentationArea.Top + presentationArea.Height - Me.Height
            Me.Location = New Point(x, 0)
            ' The last argument selects the count: 0 gives the figure shown in lblInbox, and 1
            ' gives the total shown in lblTotal. This count becomes the baseline, so mail already
            ' waiting does not trigger the new-mail sound.
            intCheck = wsDORLAZA.RetrieveMailBoxCounts("WEB_SERVICE_KEY", strAcct, strUser, 0)
            intKeepNew = intCheck
            ' Only starts the connect. OnConnectCompleted finishes it and does nothing more unless
            ' an upload, download or update flag is already set.
            Connect()
            strTerror = wsDORLAZA.RetrieveTerrorAlert("WEB_SERVICE_KEY")
            ' Trim and ToLower make the match ignore case and spaces, so " High " selects "high".
            ' Any other value leaves the label as it was.
            Select Case Trim(strTerror.ToLower)
                Case "low"
                    lblTerror.BackColor = Color.Green
                    lblTerror.Text = "LOW RISK"
                Case "guarded"
                    lblTerror.BackColor = Color.Blue
                    lblTerror.Text = "GENERAL RISK"
                Case "elevated"
                    lblTerror.BackColor = Color.Yellow
                    lblTerror.Text = "SIGNIFICANT RISK"
                Case "high"
                    lblTerror.BackColor = Color.Orange
                    lblTerror.Text = "HIGH RISK"
                Case "severe"
                    lblTerror.BackColor = Color.Red
                    lblTerror.Text = "SEVERE RISK"
            End Select
            intAll = wsDORLAZA.RetrieveMailBoxCounts("WEB_SERVICE_KEY", strAcct, strUser, 1)
            lblInbox.Text = intCheck
            lblTotal.Text = intAll
            ' Runs once per form instance. The first mail check comes after 5 seconds, and
            ' timerCheckMail_Tick then switches to 20 seconds.
            If intFirstLoad = 0 Then
                strPlayFile = Application.StartupPath & "\Sounds\Welcome2.mp3"
                Player1.URL = strPlayFile
                Player1.Ctlcontrols.play()
                timerCheckMail.Interval = 5000
                intFirstLoad = 1
            End If
            ' An exact, case-sensitive comparison after trimming. Any difference, in either
            ' direction, leads to the update prompt instead of the main window.
            If String.Compare(Trim(strVersion), Trim(strReturn)) = 0 Then
                frmPassed.Show()
            Else
                Dim dlgreturn As DialogResult
                intShowFTP = 1
                dlgreturn = MessageBox.Show("You need to Install an Updated Version to Use This Program!!!!  Do you want to do this now?", "WelreLix Message", _
                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                ' Only Yes starts the update. No and Cancel both fall to Case Else, which ends the
                ' process.
                Select Case dlgreturn
                    Case DialogResult.Yes
                        Dim strErr As String
                        Dim intError As Integer
                        Try
                            Dim length As Integer
                            ' With intUpdate at 1, the connect and download completions take the
                            ' update path, and a failed connect ends the program.
                            intUpdate = 1
                            length = wsDORLAZA.RetrieveDebugFileSize("WEB_SERVICE_KEY", 2)
                            NotifyIcon1.Visible = False
                            ' The size reported by the service becomes the progress divisor.
                            ' OpenConnection's already-connected branch replaces it with a fixed
                            ' size.
                            bytesToTransfer = length
                            lblStatus.Visible = True
                            lblStatus.Dock = DockStyle.Fill
                            lblStatus.BringToFront()
                            lblStatus.TextAlign = ContentAlignment.MiddleCenter
                            lblStatus.Text = "Preparing for Connection"
                            ' Input is blocked while the update downloads. Exceptions in this
                            ' block are only stored in locals, so the form stays disabled.
                            Me.Enabled = False
                            ' If the client is not yet connected, this only starts a connect, and
                            ' OnConnectCompleted starts the update download. If it is connected,
                            ' case 2 starts the download at once.
                            OpenConnection("", 2)
                        Catch ex As Exception
                            strErr = ex.Message
                            intError = 1
                        End Try
                    Case Else
                        MessageBox.Show("Program terminated until update complete...", "SelbeRen Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End
                End Select
            End If
        End Sub

        Private Sub StatusForm_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
            ' Y = 0 is the home position set in Load, and it re-enables the buttons. The later
            ' checks run afterwards and can disable them again in the same call.
            If Me.Location.Y = 0 Then
                If btnCompose.Enabled = False Then
                    btnCompose.Enabled = True
                End If
                If btnInbox.Enabled = False Then
                    btnInbox.Enabled = True
                End If
            End If
            ' The compose and inbox handlers move this form to positions derived from those
            ' windows or the main window. These checks disable Compose and Inbox while it sits
            ' there.
            If Me.Location.Y = frmPassed.Location.Y Then
                btnCompose.Enabled = False
                btnInbox.Enabled = False
            End If
            If Me.Location.X = 140 Then
                btnCompose.Enabled = False
                btnInbox.Enabled = False
            End If
            If Me.Location.X = frmPassed.Location.X Then
                btnCompose.Enabled = False
                btnInbox.Enabled = False
            End If
            If Me.Location.X = frmPassed.Location.X _
                + ((frmPassed.Width - Me.Width) / 2) Then
                btnCompose.Enabled = False
                btnInbox.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' Returns True only if a GET to a fixed public web address returns a response. Any
        ''' exception, including the WebException that GetResponse throws for an error status, gives
        ''' False. The call blocks the calling thread until the response arrives or times out.
        ''' </summary>
        Public Function IsConnectionAvailable() As Boolean

            ' Initialize the return value to false
            Dim retval As Boolean

            ' Create a new Uri object 
            Dim objUri As New System.Uri("http://www.google.com/")

            ' Creates a WebRequest instance based on the Uri
            Dim objWebReq As System.Net.WebRequest
            objWebReq = System.Net.WebRequest.Create(objUri)
            Dim objResp As System.Net.WebResponse
            Try

                ' Attempts to get a response from the Uri
                objResp = objWebReq.GetResponse()
                ' Close the response
                objResp.Close()
                objWebReq = Nothing

                ' If the flow reaches here, the connection succeeded
                retval = True
            Catch ex As Exception
                ' Connection failed
                retval = False
            End Try

            ' Return the value that indicates whether the 
            ' connection was successful
            Return retval
        End Function

        ''' <summary>
        ''' Each tick checks connectivity (ending the process if it fails), removes a stray file,
        ''' updates the outbox, threat and mail-count labels, and plays a sound when the new count
        ''' has grown.
        ''' </summary>
        Private Sub timerCheckMail_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCheckMail.Tick
            Dim blnTest As Boolean
            Dim intCheck As Integer
            Dim intAll As Integer
            blnTest = IsConnectionAvailable()
            If blnTest = False Then
                MessageBox.Show("You do not have an internet connection.  This program cannot run without one.  Program terminated.", "DORLAZA Program Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
            ' A file named 0.dll in PendingUploads is deleted before the outbox is counted. If the
            ' delete fails, the error is ignored and the next tick tries again.
            If System.IO.File.Exists(Application.StartupPath & "\PendingUploads\" & "0" & ".dll") = True Then
                Try
                    System.IO.File.Delete(Application.StartupPath & "\PendingUploads\" & "0" & ".dll")
                Catch ex As Exception
                End Try
            End If
            If intCheckComplete = 0 Then
                strPlayFile = Application.StartupPath & "\Sounds\Welcome3.mp3"
                ' The thread only posts playSound back to the form's thread, because playSound
                ' calls BeginInvoke when InvokeRequired is true.
                Dim thdSound As New Thread(AddressOf playSound)
                thdSound.Start()
                ' The interval is 5000 ms from Load for the first tick and 20000 ms from here on.
                timerCheckMail.Interval = 20000
                intCheckComplete = 1
            End If
            Dim wsDORLAZA As New wsEmail.DORLAZAWebService
            Dim arrUploadFiles() As String
            Dim intQty As Integer
            Try
                ' GetFiles throws if the folder is missing, and the Catch then shows 0.
                arrUploadFiles = Directory.GetFiles(Application.StartupPath & "\PendingUploads\")
                intQty = arrUploadFiles.Length
                lblOutbox.Text = intQty
            Catch
                lblOutbox.Text = "0"
            End Try
            Dim strTerror As String = wsDORLAZA.RetrieveTerrorAlert("WEB_SERVICE_KEY")
            Select Case Trim(strTerror.ToLower)
                Case "low"
                    lblTerror.BackColor = Color.Green
                    lblTerror.Text = "LOW RISK"
                Case "guarded"
                    lblTerror.BackColor = Color.Blue
                    lblTerror.Text = "GENERAL RISK"
                Case "elevated"
                    lblTerror.BackColor = Color.Yellow
                    lblTerror.Text = "SIGNIFICANT RISK"
                Case "high"
                    lblTerror.BackColor = Color.Orange
                    lblTerror.Text = "HIGH RISK"
                Case "severe"
                    lblTerror.BackColor = Color.Red
                    lblTerror.Text = "SEVERE RISK"
            End Select
            intCheck = wsDORLAZA.RetrieveMailBoxCounts("WEB_SERVICE_KEY", strAcct, strUser, 0)
            intAll = wsDORLAZA.RetrieveMailBoxCounts("WEB_SERVICE_KEY", strAcct, strUser, 1)
            lblInbox.Text = intCheck
            lblTotal.Text = intAll

            ' For example, a baseline of 3 and a server count of 5 plays the sound. A drop to 4
            ' plays nothing but lowers the baseline, so a later 5 plays again.
            If intCheck > intKeepNew Then
                ' Form.Opacity runs from 0 to 1, and a value above 1 is treated as fully opaque.
                Me.Opacity = 100
                strPlayFile = Application.StartupPath & "\Sounds\NewMail.wmv"
                Dim thdSound As New Thread(AddressOf playSound)
                thdSound.Start()

            End If
            intKeepNew = intCheck
        End Sub
        ''' <summary>
        ''' DES-encrypts the UTF-8 text with the first 8 characters of the key as key bytes and a
        ''' fixed IV, and returns Base64. A key shorter than 8 characters, or one whose first 8
        ''' characters do not encode to 8 bytes, fails. On failure the exception message is returned
        ''' in place of the ciphertext.
        ''' </summary>
        Private Shared Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String
            Dim byKey() As Byte = {}
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

            Try
                byKey = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))
                Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
                Dim inputByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(strText)
                Dim ms As New System.IO.MemoryStream()
                Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)
                cs.Write(inputByteArray, 0, inputByteArray.Length)
                cs.FlushFinalBlock()
                Return Convert.ToBase64String(ms.ToArray())

            Catch ex As Exception
                Return ex.Message

            End Try
        End Function
        ''' <summary>
        ''' The reverse of Encrypt, using the same key derivation and IV. Bad Base64, a wrong key or
        ''' a short key makes it return the exception's message instead of plain text.
        ''' </summary>
        Private Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
            Dim byKey() As Byte = {}
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
            Dim inputByteArray() As Byte = New Byte(strText.Length) {}

            Try
                byKey = System.Text.Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8))
                Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
                inputByteArray = Convert.FromBase64String(strText)
                Dim ms As New System.IO.MemoryStream()
                Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateDecryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)
                cs.Write(inputByteArray, 0, inputByteArray.Length)
                cs.FlushFinalBlock()
                Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
                Return encoding.GetString(ms.ToArray())

            Catch ex As Exception
                Return ex.Message

            End Try
        End Function
        Private Sub CommandWindowThread()
            MsgBox("Command Window Thread Function")
        End Sub
        Private Sub ShowCommandWindow()
            MsgBox("Command Window  Show Function")
        End Sub
        Private Sub HideCommandWindow()
            MsgBox("Command Window Hide Function")
        End Sub
        ''' <summary>
        ''' Has an empty body, so status calls display nothing. Visible progress goes through
        ''' lblStatus and the title bar.
        ''' </summary>
        Private Sub ShowStatus(ByVal text As String)
        End Sub
        Private Sub AbortOperation()
            ShowStatus("Aborting current operation")
            theFtpClient.BeginAbort()

            ' Still busy until OnAbortCompleted call back.
            busy = True
        End Sub
        Private Sub UploadFile()
            MsgBox("UploadFile")
        End Sub
        Private Sub DownloadSelectedFile()
            MsgBox("DownloadSelectedFile")
        End Sub

        ''' <summary>
        ''' Works in two phases. If the client is not connected, it starts a connect and returns,
        ''' and OnConnectCompleted then acts on the flag fields, so both arguments are dropped. If
        ''' it is connected, intTransfer selects the action: 0 uploads, 1 downloads strFileName, 2
        ''' downloads the update.
        ''' </summary>
        Private Sub OpenConnection(ByVal strFileName As String, ByVal intTransfer As Integer)
            Try
                ' Connect to the FTP server.
                If theFtpClient.Connected <> True Then
                    ' If reading Connected throws, the error is kept only in locals, and execution
                    ' falls through to the transfer selection.
                    theFtpClient.BeginConnect(My.Settings.FtpServer, My.Settings.FtpPort, "ftpuser", "FTP_PASSWORD")
                    Exit Sub
                End If
            Catch ex As Exception
                Dim strError As String = ex.Message
                Dim intError As Integer = 1
            End Try
            Select Case intTransfer
                Case 0
                    ' Item(0) and Substring(10, 10) run outside the Try. An empty alPendingUploads
                    ' or a first line shorter than 20 characters throws out of this method.
                    If intUploadAttachments > 0 Then
                        Dim arrFiles() As String = Directory.GetFiles(Application.StartupPath & "\PendingUploads\")
                        Dim strListValue As String = alPendingUploads.Item(0).ToString
                        Dim strList As String = strListValue.Substring(10, 10)
                        Try
                            ' The remote name is "PendingUploads\" plus the text after the last
                            ' slash or backslash. For example, ...\PendingUploads\123.dll maps to
                            ' PendingUploads\123.dll. Which file is arrFiles(0) depends on the
                            ' order GetFiles returns, which is not guaranteed.
                            theFtpClient.RemoteFile.BeginUpload(arrFiles(0), "PendingUploads\" & (arrFiles(0)).ToString.Substring((arrFiles(0)).LastIndexOfAny("\/".ToCharArray()) + 1))
                        Catch ex As Exception
                            MessageBox.Show("Unable to Connect to SelbeRen Servers.  Please make sure your firewall is configured to allow this program to connect via FTP (Port 21)." & System.Environment.NewLine & ex.Message, _
                            "VB Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End
                        End Try
                    End If
                Case 1
                    If intDownloadAttachments > 0 Then
                        Try
                            theFtpClient.RemoteFile.BeginDownload("PendingUploads\" & strFileName, "Downloads\" & strFileName)
                        Catch ex As Exception
                            ' A failed download start restarts the upload timer and drops the
                            ' connection.
                            TimerCheckUpDown.Start()
                            theFtpClient.Disconnect()
                        End Try
                    End If
                Case 2
                    Try
                        ShowStatus("Connecting...")
                        busy = True
                        Me.Text = "SelbeRen - Connected....."
                        ShowStatus("Connected to " + Me.Text)

                        ' Binary mode keeps the program's bytes unchanged, with no line-ending
                        ' conversion.
                        theFtpClient.RemoteFile.TransferMode = ComponentSpace.Ftp.TransferMode.Binary
                        transferType = "Downloading"
                        transferFile = "Debug.exe"
                        ' A fixed total that replaces the size Load fetched from the service.
                        bytesToTransfer = 3897520

                        ShowStatus("Please wait a moment...")
                        Me.Text = "Preparing for Download...Please Wait."
                        Dim windowPos As Point
                        Me.Size = New Size(New Point(464, 123))
                        ' The form is centred as a bar. On a 1920×1080 screen with a 464×123 form,
                        ' X = 728 and Y = 478.5, which rounds to even and becomes 478.
                        windowPos.X = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
                        windowPos.Y = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
                        Me.Location = windowPos
                        busy = True
                        ' The local path is absolute under the application folder.
                        ' OnDownloadCompleted launches this file when intUpdate is 1.
                        theFtpClient.RemoteFile.BeginDownload("debug\debug.exe", Application.StartupPath & "\Update\debug.exe")
                    Catch ex As Exception
                        MessageBox.Show("The connection failed." & System.Environment.NewLine & ex.Message, _
                            "Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
            End Select
        End Sub

        Private Sub CloseConnection()
            MsgBox("CloseConnection")
            theFtpClient.Disconnect()

            busy = False

            Me.Text = "VB Test FTP"
            currentRemotePathName = Nothing

            ShowStatus("Disconnected")
        End Sub

        ''' <summary>
        ''' Returns at once. Success or failure arrives in OnConnectCompleted on the form's thread.
        ''' </summary>
        Private Sub Connect()
            ' Connect to the FTP server.
            Dim intPort As Integer = My.Settings.FtpPort
            Me.Text = "Connecting to SelbeRen"
            theFtpClient.BeginConnect(My.Settings.FtpServer, intPort, "ftpuser", "FTP_PASSWORD")
        End Sub
        ''' <summary>
        ''' EndConnect rethrows any connect failure. After it, three separate Try blocks can each
        ''' start work on the same client, in order: an upload, a list download and an update
        ''' download, each gated by its own flag.
        ''' </summary>
        Private Sub OnConnectCompleted(ByVal sender As Object, ByVal e As ComponentSpace.Ftp.FtpOperationCompletedEventArgs)
            Try
                theFtpClient.EndConnect(e.AsyncResult)
                Me.Text = "Connected to SelbeRen..."
            Catch ex As Exception
                ' Not connected: no transfer can start. The upload timer tries again; an update cannot go on.
                If intUploadAttachments > 0 Or intUpdate = 1 Then
                    TimerCheckUpDown.Start()
                    MessageBox.Show("The connection failed." & System.Environment.NewLine & ex.Message, _
                        "Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If intUpdate = 1 Then
                    End
                End If
                Return
            End Try
            Dim strListValue As String
            Dim strPathName As String
            Try
                If intUploadAttachments > 0 Then
                    Dim arrFiles() As String = Directory.GetFiles(Application.StartupPath & "\PendingUploads\")
                    ' The same 20-character minimum applies to the first pending line. A shorter
                    ' line lands in the Catch below and the timer is restarted.
                    strListValue = alPendingUploads.Item(0).ToString.Substring(10, 10)
                    strPathName = (arrFiles(0)).ToString.Substring((arrFiles(0)).LastIndexOfAny("\/".ToCharArray()) + 1)
                    theFtpClient.RemoteFile.BeginUpload(arrFiles(0), "PendingUploads\" & strPathName)
                End If
            Catch ex As Exception
                TimerCheckUpDown.Start()
                MessageBox.Show("The connection failed." & System.Environment.NewLine & ex.Message, _
                    "Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Try
                If intDownloadAttachments > 0 Then
                    Dim intFileID As Integer
                    Dim strFileIn As String
                    Dim wsDORLAZA As New wsEmail.DORLAZAWebService
                    ' The service returns a numeric file ID, and the list file is named after it.
                    ' For example, 57 becomes 57.dll, fetched from PendingUploads\57.dll into
                    ' PendingDownloads\57.dll.
                    intFileID = wsDORLAZA.RetrieveUploadMaster("WEB_SERVICE_KEY", strAcct, strUser)
                    strFileIn = Trim(intFileID.ToString) & ".dll"
                    theFtpClient.RemoteFile.BeginDownload("PendingUploads\" & strFileIn, "PendingDownloads\" & strFileIn)
                    ' Cleared right after the download starts, so one request causes one list
                    ' download.
                    intDownloadAttachments = 0
                End If
            Catch ex As Exception
                TimerCheckUpDown.Start()
                theFtpClient.Disconnect()
                TimerCheckUpDown.Start()
                Return
            End Try
            Try
                ' The update path shows the progress label filling the form, and resizes and
                ' centres the form as OpenConnection's case 2 does.
                If intUpdate = 1 Then
                    Dim windowPos As Point
                    lblStatus.Visible = True
                    lblStatus.Dock = DockStyle.Fill
                    lblStatus.TextAlign = ContentAlignment.MiddleCenter
                    lblStatus.Text = "Preparing for Download...Please Wait."
                    Me.Text = "Preparing for Download...Please Wait."
                    Me.Size = New Size(New Point(464, 123))
                    windowPos.X = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
                    windowPos.Y = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
                    Me.Location = windowPos
                    busy = True
                    theFtpClient.RemoteFile.BeginDownload("debug\debug.exe", Application.StartupPath & "\Update\debug.exe")
                End If
            Catch ex As Exception
                MessageBox.Show("The connection failed." & System.Environment.NewLine & ex.Message, _
                    "Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub
        Private Sub OnAbortCompleted(ByVal sender As Object, ByVal e As ComponentSpace.Ftp.FtpOperationCompletedEventArgs)
            ' busy is cleared before the Connected check, so progress output stops even when the
            ' abort is ignored.
            busy = False

            If Not theFtpClient.Connected Then
                ' Ignore.
                ' We'd normally get here after an abort on a disconnect.
                Return
            End If

            Try
                theFtpClient.EndAbort(e.AsyncResult)
            Catch ex As Exception
                MessageBox.Show("Failed to abort." & System.Environment.NewLine & ex.Message, _
                    "VB Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ShowStatus("Operation aborted")
        End Sub

        ''' <summary>
        ''' Chains the upload pass. After each finished upload, the next entry from alPendingUploads
        ''' is started. When the list is empty, the pass is closed once: the service is told, the
        ''' local list file is deleted, and the client disconnects.
        ''' </summary>
        Private Sub OnUploadCompleted(ByVal sender As Object, ByVal e As ComponentSpace.Ftp.FtpOperationCompletedEventArgs)
            busy = False

            Try
                If Not theFtpClient.Connected Then
                    ' Ignore.
                    ' We'd normally get here after an abort on a disconnect.
                    Return
                End If
            Catch ex As Exception
                Dim strConnErr As String = ex.Message
                Return
            End Try

            Dim strErr As String
            Dim strFileName As String
            Dim wsDORLAZA As wsEmail.DORLAZAWebService
            Dim arrUploadFiles() As String
            Try
                theFtpClient.RemoteFile.EndUpload(e.AsyncResult)
            Catch ex As Exception
                ' Not uploaded: the files stay pending and the upload timer sends them again.
                strErr = ex.Message
                theFtpClient.Disconnect()
                TimerCheckUpDown.Start()
                Return
            End Try
            arrUploadFiles = Directory.GetFiles(Application.StartupPath & "\PendingUploads\")
            If alPendingUploads.Count > 0 Then
                ' Characters from index 20 on are used as the local path, and the text after the
                ' last slash as the remote name. For example, a line of two 10-character fields
                ' followed by C:\x\a.txt uploads C:\x\a.txt to PendingUploads\a.txt.
                theFtpClient.RemoteFile.BeginUpload(alPendingUploads.Item(0).ToString.Substring(20), "PendingUploads\" & alPendingUploads.Item(0).ToString.Substring((alPendingUploads.Item(0)).LastIndexOfAny("\/".ToCharArray()) + 1))
                ' The entry is removed only after BeginUpload has returned, so each completion
                ' takes exactly one entry.
                alPendingUploads.RemoveAt(0)
            Else
                Try
                    If intdoonce = 0 Then
                        intdoonce = 1
                        intUploadAttachments = 0

                        ' Removes the folder and the extension. For example,
                        ' ...\PendingUploads\123.dll becomes "123". A name with no dot makes
                        ' Substring(0, -1) throw, and the Catch handles it.
                        strFileName = arrUploadFiles(0).ToString.Substring((arrUploadFiles(0).ToString.LastIndexOfAny("\/".ToCharArray())) + 1)
                        strFileName = strFileName.Substring(0, strFileName.LastIndexOf("."))
                        wsDORLAZA = New wsEmail.DORLAZAWebService
                        ' The file is reported by its base name. The download side reports by
                        ' numeric ID with a different flag pattern.
                        wsDORLAZA.UpdateFileStatus(("WEB_SERVICE_KEY"), strFileName, 0, 1, 0)
                        ' Deleting the list file stops the next timer tick from sending the same
                        ' batch again.
                        System.IO.File.Delete(arrUploadFiles(0))

                        intSendFileList = 1
                        intUploadAttachments = 0
                        theFtpClient.Disconnect()
                        TimerCheckUpDown.Start()

                    End If
                Catch ex As Exception
                    strErr = ex.Message
                    theFtpClient.Disconnect()
                    TimerCheckUpDown.Start()
                    intdoonce = 0
                    MessageBox.Show("Failed to upload file." & System.Environment.NewLine & ex.Message, _
                    "VB Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
            End If
            intdoonce = 0
        End Sub

        ''' <summary>
        ''' What happens depends on intUpdate. In mode 0 the finished file is the user's list: it is
        ''' parsed into alPendingDownloads and the mode becomes 2. In mode 1 the updater is launched
        ''' and the process ends. The handler then downloads the next listed file, or, when none are
        ''' left, reports, deletes the list file and disconnects.
        ''' </summary>
        Private Sub OnDownloadCompleted(ByVal sender As Object, ByVal e As ComponentSpace.Ftp.FtpOperationCompletedEventArgs)
            busy = False

            Try
                If Not theFtpClient.Connected Then
                    ' Ignore.
                    ' We'd normally get here after an abort on a disconnect.
                    Return
                End If
            Catch ex As Exception
                Dim strConnErr As String = ex.Message
                Return
            End Try
            Dim wsDORLAZA As wsEmail.DORLAZAWebService
            Dim strErr As String
            Dim strFileIn As String
            Dim intFileID As Integer
            Dim intlast As Integer

            Try

                If intUpdate = 0 Then

                    wsDORLAZA = New wsEmail.DORLAZAWebService
                    ' The ID is fetched again. It must equal the one OnConnectCompleted used, or
                    ' the path built here names a different file.
                    intFileID = wsDORLAZA.RetrieveUploadMaster("WEB_SERVICE_KEY", strAcct, strUser)
                    strFileIn = Trim(intFileID.ToString) & ".dll"
                    GetFileContents2(Application.StartupPath & "\PendingDownloads\" & strFileIn)

                    intUpdate = 2
                End If
                If intUpdate = 1 Then
                    ' The process ends immediately after the downloaded program starts. In update
                    ' mode nothing after this runs.
                    Process.Start(Application.StartupPath & "\Update\debug.exe")
                    End
                End If
                If alPendingDownloads.Count > 0 Then
                    Dim arrFiles() As String = Directory.GetFiles(Application.StartupPath & "\pendingdownloads\")
                    ' The file name is the text after the last backslash only. For example,
                    ' C:\files\report.pdf is fetched from PendingUploads\report.pdf into
                    ' Downloads\report.pdf.
                    Dim strfile As String = alPendingDownloads.Item(0).ToString.Substring((alPendingDownloads.Item(0).ToString.LastIndexOf("\")) + 1)
                    theFtpClient.RemoteFile.BeginDownload("PendingUploads\" & strfile, "Downloads\" & strfile)
                    alPendingDownloads.RemoveAt(0)
                Else
                    Dim arrUploadFiles() As String
                    If intonce = 0 Then
                        wsDORLAZA = New wsEmail.DORLAZAWebService
                        arrUploadFiles = Directory.GetFiles(Application.StartupPath & "\pendingdownloads\")
                        intFileID = wsDORLAZA.RetrieveUploadMaster("WEB_SERVICE_KEY", strAcct, strUser)
                        strFileIn = Trim(intFileID.ToString) & ".dll"
                        ' Reported by numeric ID. The argument pattern differs from the upload
                        ' report.
                        wsDORLAZA.UpdateFileStatus(("WEB_SERVICE_KEY"), intFileID, 0, 0, 1)

                        ' The first file in pendingdownloads is taken to be the list file and
                        ' deleted, so the next request starts clean.
                        System.IO.File.Delete(arrUploadFiles(0))

                        intDownloadAttachments = 0
                        theFtpClient.Disconnect()
                        TimerCheckUpDown.Start()
                    End If

                End If
            Catch ex As Exception
                strErr = ex.Message
                intlast = 1
                theFtpClient.Disconnect()
                TimerCheckUpDown.Start()
                intonce = 0
                Return
            End Try
            intonce = 0
        End Sub
        Private Sub OnDataTransferred(ByVal sender As Object, ByVal e As ComponentSpace.Ftp.DataTransferredEventArgs)
            If Not busy Then
                Return
            End If
            Me.Text = "Connected....Download in Progress."
            Dim percentCompleted As Long = 0
            Try
                If bytesToTransfer > 0 Then
                    ' The percentage is scaled by 1000 and divided back when shown. For example,
                    ' 1948760 of 3897520 bytes gives 50 × 1000 = 50000, shown as 50%.
                    percentCompleted = e.BytesTransferred * 100 / bytesToTransfer * 1000
                End If

                Dim status As New System.Text.StringBuilder
                ' The byte figures are divided by 1000 and rounded, so 1948760 of 3897520 prints
                ' as 1949 of 3898. When the update started from OnConnectCompleted, the type and
                ' file name are still unset and print as empty text.
                status.AppendFormat("{0} {1} - {2} of {3} bytes ({4}%)", transferType, transferFile, CInt(e.BytesTransferred * 1 / 1000), CInt(bytesToTransfer / 1000), CInt(percentCompleted / 1000))

                ShowStatus(status.ToString)
                lblStatus.BringToFront()
                lblStatus.Text = "Download in Progress: " & status.ToString & " KB Received"
                Me.Text = "Download in Progress: " & status.ToString & " KB Received"
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Collects a run of consecutive lines from an upload list into alPendingUploads. The first
        ''' line is always taken. Each following line is taken while its 10-character field at index
        ''' 10 matches the previous line's field, ignoring case and spaces. The first mismatch stops
        ''' collection, and a blank line restarts it. The last line read is returned.
        ''' </summary>
        Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
            ' The list is cleared first, so each call rebuilds it from the given file.
            alPendingUploads.Clear()
            Dim intValue = 0
            Dim strList As String = ""
            Dim strContents As String = ""
            Dim objReader As StreamReader
            Try

                objReader = New StreamReader(FullPath)

                Do While objReader.Peek() <> -1
                    If Trim(strContents) <> "" Then
                        ' The key compared is the previous line's, not the first line's. For keys
                        ' A, A, B, A, the first two lines are taken, B sets the stop state and the
                        ' last A is skipped.
                        strList = Trim(strContents.Substring(10, 10).ToLower)
                    Else
                        intValue = 1
                    End If
                    strContents = objReader.ReadLine()
                    If intValue = 1 Then
                        alPendingUploads.Add(strContents)
                        intValue = 0
                    ElseIf intValue = 2 Then

                    Else
                        ' A non-blank line shorter than 20 characters makes Substring throw. The
                        ' Catch then returns Nothing with ErrInfo set, and the lines gathered so
                        ' far stay in the list.
                        If String.Compare(strList, Trim(strContents.Substring(10, 10).ToLower)) = 0 Then
                            alPendingUploads.Add(strContents)
                        Else
                            intValue = 2
                        End If

                    End If

                Loop
                objReader.Close()

                Return strContents
            Catch Ex As Exception
                ErrInfo = Ex.Message
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Keeps every line whose 10-character field at index 10 equals strUser, ignoring case and
        ''' surrounding spaces. For example, user "Bob" matches "bob       " there. A user name
        ''' longer than 10 characters can never match. The last line read is returned, or Nothing on
        ''' error.
        ''' </summary>
        Public Function GetFileContents2(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String

            Dim strContents As String = ""
            Dim objReader As StreamReader
            alPendingDownloads.Clear()
            Try
                objReader = New StreamReader(FullPath)
                Do While objReader.Peek() <> -1
                    strContents = objReader.ReadLine()
                    If String.Compare(Trim(strContents.Substring(10, 10).ToLower), Trim(strUser.ToLower)) = 0 Then
                        alPendingDownloads.Add(strContents)
                    End If
                Loop
                objReader.Close()
                Return strContents
            Catch Ex As Exception
                ErrInfo = Ex.Message
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' The timer stops itself so passes cannot overlap. It is restarted by the upload and
        ''' download handlers, their error paths, or the end of this method when nothing is pending
        ''' or something throws.
        ''' </summary>
        Private Sub TimerCheckUploads_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerCheckUpDown.Tick
            TimerCheckUpDown.Stop()
            intSendFileList = 0
            Try
                Dim arrUploadFiles() As String
                Dim intQty As Integer
                Dim strTempFile As String
                arrUploadFiles = Directory.GetFiles(Application.StartupPath & "\PendingUploads\")
                intQty = arrUploadFiles.Length
                If intQty > 0 Then
                    lblOutbox.Text = intQty
                    intUploadAttachments = 1
                    ' The first file GetFiles returns is parsed as the list for this pass. If
                    ' parsing fails, GetFileContents returns Nothing rather than throwing, and the
                    ' error then surfaces in OpenConnection and lands in the Catch below.
                    strTempFile = GetFileContents((arrUploadFiles(0)))
                    OpenConnection("", 0)
                    Exit Sub
                End If
            Catch
            End Try
            TimerCheckUpDown.Start()
        End Sub

        Private Sub btnHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHide.Click
            ' After hiding, the form comes back through the tray menu's Restore item.
            NotifyIcon1.ShowBalloonTip(10, "SelbeRen Message", "You may still access functions from your email by right clicking on this System Tray Icon.", ToolTipIcon.Info)
            Me.Hide()
        End Sub

        Private Sub RestoreStatusScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreStatusScreenToolStripMenuItem.Click
            Me.Show()
        End Sub

        Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
            Me.NotifyIcon1.ContextMenuStrip.Close()
            Me.ContextMenuStrip1.Close()
            Me.NotifyIcon1.Visible = False
            Me.NotifyIcon1.Dispose()
            ' Close raises FormClosing, which also ends the process.
            Me.Close()
            End
        End Sub

        Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        End Sub

        Private Sub SetupUsersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupUsersToolStripMenuItem.Click
            ' As the main window's Setup Users > Add User, where that menu is enabled (administrators).
            Dim frmMain As SelbeRen_Email.DORLAZAMain = frmPassed
            If frmMain.mnuUsers.Enabled Then
                frmMain.mnuAddUser.PerformClick()
            End If
        End Sub

        Private Sub AboutSelbeRenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutSelbeRenToolStripMenuItem.Click
            CType(frmPassed, SelbeRen_Email.DORLAZAMain).mnuAbout.PerformClick()
        End Sub

        Private Sub HideStatusScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideStatusScreenToolStripMenuItem.Click
            Me.Hide()
        End Sub

        ''' <summary>
        ''' Acts only when no compose window is tracked and the main window is visible. It hides the
        ''' main window, disables Compose and Inbox, and moves this form onto the compose window.
        ''' </summary>
        Private Sub ComposeMailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComposeMailToolStripMenuItem.Click
            If frmCompose Is Nothing Then
                If frmPassed.Visible = False Then
                    Exit Sub
                Else
                    Dim cmmf As New ComposeMailMessageForm
                    Dim windowPos As Point
                    Dim wsDORLAZA As New wsEmail.DORLAZAWebService
                    ' The company ID is fetched from the service each time a compose window is
                    ' opened.
                    Dim strIDCompany As String = wsDORLAZA.RetrieveCompanyID("WEB_SERVICE_KEY", strAcct)
                    cmmf.strAcct = strAcct
                    cmmf.intReply = 0
                    cmmf.StartPosition = FormStartPosition.CenterScreen
                    cmmf.strUser = strUser.ToLower
                    cmmf.txtFrom.Text = strUser.ToLower
                    cmmf.frmPassed = Me
                    cmmf.frmPassed2 = frmPassed
                    frmPassed.Visible = False
                    cmmf.strPassword = strPassword
                    cmmf.frmStatus = Me
                    cmmf.strIDCompany = strIDCompany
                    btnCompose.Enabled = False
                    btnInbox.Enabled = False
                    cmmf.Show()
                    windowPos = New Point
                    windowPos.X = cmmf.Location.X
                    windowPos.Y = cmmf.Location.Y
                    ' The compose window's location is read after Show, when CenterScreen has
                    ' already placed it.
                    Me.Location = windowPos
                End If
            End If
        End Sub

        ''' <summary>
        ''' Opens the inbox only when the server returns at least one table of new mail and the main
        ''' window is visible. It then centres this form horizontally over the inbox, which matches
        ''' the centring check in LocationChanged.
        ''' </summary>
        Private Sub InboxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InboxToolStripMenuItem.Click
            Dim wsDORLAZA As New wsEmail.DORLAZAWebService
            Dim strIDCompany As String = wsDORLAZA.RetrieveCompanyID("WEB_SERVICE_KEY", strAcct)
            Dim ds As DataSet = wsDORLAZA.RetrieveMail("WEB_SERVICE_KEY", strAcct, strUser, 0)

            ' A zero table count means no new mail. A Nothing result would throw here.
            If ds.Tables.Count = 0 Then
                MessageBox.Show("You have no New Messages!", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If frmPassed.Visible = False Then
                    Exit Sub
                End If
                If frmInbox Is Nothing Then
                    Dim frmMailInbox As New MailInbox
                    frmMailInbox.strAcct = strAcct
                    frmMailInbox.strUser = strUser
                    frmMailInbox.strPassword = strPassword
                    frmMailInbox.strCompanyID = strIDCompany
                    frmMailInbox.frmPassed = Me
                    frmMailInbox.frmStatus = Me
                    frmMailInbox.frmPassed2 = frmPassed
                    frmMailInbox.Show()
                    Dim windowPos As New Point
                    windowPos.X = frmMailInbox.Location.X + ((frmMailInbox.Width - Me.Width) / 2)
                    windowPos.Y = frmMailInbox.Location.Y
                    Me.Location = windowPos
                    frmPassed.Hide()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same setup as the tray Compose item, except this form is placed at an offset from the
        ''' new window's location read before Show. The buttons are left to LocationChanged.
        ''' </summary>
        Private Sub btnCompose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompose.Click
            If frmCompose Is Nothing Then
                If frmPassed.Visible = False Then
                    Exit Sub
                End If
                Dim frmNewMail As New ComposeMailMessageForm
                Dim wsDORLAZA As New wsEmail.DORLAZAWebService
                Dim strIDCompany As String = wsDORLAZA.RetrieveCompanyID("WEB_SERVICE_KEY", strAcct)
                frmNewMail.strAcct = strAcct
                frmNewMail.StartPosition = FormStartPosition.CenterScreen
                frmNewMail.strUser = strUser.ToLower
                frmNewMail.txtFrom.Text = strUser.ToLower
                frmNewMail.frmPassed = Me
                frmNewMail.frmPassed2 = frmPassed
                frmNewMail.intReply = 0
                frmPassed.Visible = False
                Dim windowPos As New Point
                windowPos.X = frmNewMail.Location.X + 23
                windowPos.Y = frmNewMail.Location.Y + 83
                Me.Location = windowPos
                Me.BringToFront()
                frmNewMail.frmStatus = Me
                frmNewMail.strPassword = strPassword
                frmNewMail.strIDCompany = strIDCompany
                frmNewMail.Show()
                frmNewMail.frmStatus = Me
            End If
        End Sub

        ''' <summary>
        ''' Same check as the tray Inbox item, but the new window gets no frmStatus, and this form
        ''' is not moved.
        ''' </summary>
        Private Sub btnInbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInbox.Click
            Dim wsDORLAZA As New wsEmail.DORLAZAWebService
            Dim strIDCompany As String = wsDORLAZA.RetrieveCompanyID("WEB_SERVICE_KEY", strAcct)
            Dim ds As DataSet = wsDORLAZA.RetrieveMail("WEB_SERVICE_KEY", strAcct, strUser, 0)
            If ds.Tables.Count = 0 Then
                MessageBox.Show("You have no New Messages!", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If frmPassed.Visible = False Then
                    Exit Sub
                End If
                If frmInbox Is Nothing Then
                    Dim frmMailInbox As New MailInbox
                    frmMailInbox.strAcct = strAcct
                    frmMailInbox.strUser = strUser
                    frmMailInbox.strPassword = strPassword
                    frmMailInbox.strCompanyID = strIDCompany
                    frmMailInbox.frmPassed = Me
                    frmMailInbox.frmPassed2 = frmPassed
                    frmMailInbox.Show()
                    frmPassed.Hide()

                End If
            End If
        End Sub

        ''' <summary>
        ''' Same shutdown as the tray Exit item. Close raises FormClosing, which ends the process.
        ''' </summary>
        Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

            Me.NotifyIcon1.ContextMenuStrip.Close()
            Me.ContextMenuStrip1.Close()
            Me.NotifyIcon1.Visible = False
            Me.NotifyIcon1.Dispose()
            Me.Close()
            End
        End Sub

        Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click

        End Sub

        Private Sub Player1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Player1.Enter

        End Sub
    End Class
End Namespace
