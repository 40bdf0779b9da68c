Imports System.IO
Imports System.Net
Imports ComponentSpace.Ftp
Imports System.Diagnostics
Imports System.Text
Imports System.Security.Cryptography
Imports System.Reflection
Namespace SelbeRen_Email
Public Class SignonPage
    Inherits System.Windows.Forms.Form
    Public strAcct As String
    Public strPassword As String
    Public strUserID As String
    Public strUserLevel As String
    Public strVersion As String
    Public intDontWorry As Integer

    ''' <summary>
    ''' GetProcessesByName returns every process with this executable's name, including this one, so
    ''' UBound above 0 means at least two entries. For example, one copy running gives an array of
    ''' length 1, UBound 0, and False; a second copy gives UBound 1 and True.
    ''' </summary>
    Function PrevInstance() As Boolean
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            PrevInstance = True
        Else
            PrevInstance = False
        End If
    End Function

    ''' <summary>
    ''' Builds a four-part "major.minor.build.private" string from the file version of the executing
    ''' assembly. Load shows a fixed string in lblVersion rather than calling this.
    ''' </summary>
    Function GetVersion() As String
        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
        Return fvi.FileMajorPart & "." & fvi.FileMinorPart & "." & fvi.FileBuildPart & "." & fvi.FilePrivatePart
    End Function

    ''' <summary>
    ''' Any exception from creating or completing the request returns False, including
    ''' name-resolution failures, timeouts and HTTP error statuses, because GetResponse throws
    ''' WebException for those. Closing the response releases the connection.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        ' Returns True if connection is available   
        Dim objUrl As New System.Uri("http://www.google.com")
        ' Setup WebRequest           
        Dim objWebReq As System.Net.WebRequest
        objWebReq = System.Net.WebRequest.Create(objUrl)
        Dim objResp As System.Net.WebResponse
        Try
            ' Attempt to get response and return True            
            objResp = objWebReq.GetResponse
            objResp.Close()
            objWebReq = Nothing
            Return True
        Catch ex As Exception
            ' Error, exit and return False            
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Plays whatever strPlayFile currently holds, so it relies on that field being set first, as
    ''' the Activated handler does.
    ''' </summary>
    Private Sub playSound()
        Dim c As Integer = 0
        Player1.URL = strPlayFile
        Player1.Ctlcontrols.play()
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus, not only on first show, so the welcome
    ''' sound restarts on every activation until checksignon stops it.
    ''' </summary>
    Private Sub SignonPage_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        strPlayFile = Application.StartupPath + "\Sounds\Welcome1.mp3"
        Player1.URL = strPlayFile
        Player1.Ctlcontrols.play()
    End Sub
    Public strPlayFile As String = ""
    ''' <summary>
    ''' Runs in a fixed order: register the thread exception handler, refuse a second instance,
    ''' require connectivity, then restore any saved sign-on fields. Each failed check calls End,
    ''' which terminates the whole process at once.
    ''' </summary>
    Private Sub SignonPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "2.1.15"
        Dim tHandler As New ThreadExceptionHandler
        Dim bPrevInstance As Boolean
        Dim bInternet As Boolean
        ' Registered before the checks so that later unhandled exceptions on the UI thread reach
        ' tHandler instead of the default dialog.
        AddHandler Application.ThreadException, _
            AddressOf tHandler.Application_ThreadException
        bPrevInstance = PrevInstance()
        If bPrevInstance = True Then
            MsgBox("Program is already running!!!", MsgBoxStyle.Exclamation, "DORLAZA Error Message")
            End
        End If
        bInternet = IsConnectionAvailable()
        If bInternet = False Then
            MessageBox.Show("You do not have an internet connection.  This program cannot run without one.  Program terminated.", "DORLAZA Remote Program Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        Dim strDir As String
        Dim strSavedData As String
        Dim strAcct As String
        Dim strUser As String
        Dim strPassword As String
        Dim ws As New wsEmail.DORLAZAWebService

        ' The file is written by checksignon with one line per remembered field, each line being a
        ' label followed by a Base64 value from Encrypt.
        Dim bFileExist As Boolean = File.Exists(Application.StartupPath & "\" & "DORLAZAData.dll")
        If bFileExist = True Then
            Dim intCtr1 As Integer = 0
            strSavedData = GetFileContents(Application.StartupPath & "\" & "DORLAZAData.dll")
            ' vbCrLf is passed where Split expects characters, so only its first character,
            ' carriage return, is used. The line feed stays at the start of each later piece,
            ' which is why each piece is trimmed before use.
            Dim strSaveInfo As Array = strSavedData.Split(vbCrLf)
            For Each strDir In strSaveInfo
                strSavedData = strSaveInfo(intCtr1)
                strSavedData = Trim(strSavedData)
                Dim str As String = ""

                ' The character tested sits at the same position as the line's index. The first
                ' line is tested at its first character, giving "A" for "Acct". The second line is
                ' tested at its second character, giving "a" for a "Password" line. An empty line
                ' leaves str empty and matches no branch.
                If intCtr1 < strSavedData.Length Then
                    str = strSavedData.Substring(intCtr1, 1)
                End If

                If str = "A" Then
                    ' Substring(5) skips the five characters of "Acct " or "User ", and
                    ' Substring(9) skips "Password ". If decryption fails, Decrypt returns the
                    ' exception message, and that text lands in the box.
                    strAcct = Decrypt((strSavedData.Substring(5)), "YOUR_ENCRYPTION_KEY")
                    txtAcct.Text = strAcct
                    cbSaveAcct.Checked = True
                ElseIf str = "U" Then
                    strUser = Decrypt((strSavedData.Substring(5)), "YOUR_ENCRYPTION_KEY")
                    txtUser.Text = strUser
                    cbSaveUserID.Checked = True
                ElseIf str = "a" Then
                    strPassword = Decrypt((strSavedData.Substring(9)), "YOUR_ENCRYPTION_KEY")
                    txtPassword.Text = strPassword
                    cbSavePassword.Checked = True
                ElseIf str = "P" Then
                    strPassword = Decrypt((strSavedData.Substring(9)), "YOUR_ENCRYPTION_KEY")
                    txtPassword.Text = strPassword
                    cbSavePassword.Checked = True
                End If


                intCtr1 = intCtr1 + 1
            Next
        End If
        Label1.Text = Chr(169).ToString & " " & Label1.Text
        CenterToScreen()
    End Sub
    ''' <summary>
    ''' The incoming arguments are overwritten from the text boxes straight away, so callers' values
    ''' have no effect. On a verified login it saves the checked fields, hides this form and opens
    ''' the main and status forms. On a rejected login it counts the failure. No return value is
    ''' assigned, so it returns 0.
    ''' </summary>
    Private Function checksignon(ByVal strAcct As String, ByVal strUser As String, ByVal strPassword As String) As Integer
        On Error GoTo err_Handler
        strAcct = txtAcct.Text
        strUser = txtUser.Text
        strPassword = txtPassword.Text
        Dim blnSuccess As Boolean
        Dim ws As New wsEmail.DORLAZAWebService
        Dim blnLogin As Boolean = ws.VerifyLogin("YOUR_SERVICE_KEY", strAcct, strUser, strPassword)
        Dim strAcctID As String = ""
        Dim strUserID As String = ""

        Dim strPasswrd As String = ""
        Dim intCtr As Integer = 0
        If blnLogin = True Then
            If cbSaveAcct.Checked = True Then
                strAcctID = Encrypt(txtAcct.Text, "YOUR_ENCRYPTION_KEY")
                intCtr = intCtr + 1
            End If
            If cbSaveUserID.Checked = True Then
                strUserID = Encrypt(txtUser.Text, "YOUR_ENCRYPTION_KEY")
                intCtr = intCtr + 1
            End If
            If cbSavePassword.Checked = True Then
                strPasswrd = Encrypt(txtPassword.Text, "YOUR_ENCRYPTION_KEY")
                intCtr = intCtr + 1
            End If
            ' Entries are joined with CRLF and the last one has no trailing break. With all three
            ' boxes checked the text is "Acct x", CRLF, "User y", CRLF, "Password z". With only
            ' the password checked it is the single line "Password z".
            Dim strDataName As String = ""
            If Trim(strAcctID) = "" Then
            Else
                strDataName = "Acct " & strAcctID & vbCrLf
            End If
            If Trim(strUserID) = "" Then
            Else
                strDataName = strDataName & "User " & strUserID & vbCrLf
            End If
            If Trim(strPasswrd) = "" Then
            Else
                strDataName = strDataName & "Password " & strPasswrd
            End If
            ' Nothing was checked, so an existing file is removed; otherwise the next Load would
            ' still restore the old values.
            If intCtr = 0 Then
                If File.Exists(Application.StartupPath & "\" & "DORLAZAData.dll") Then
                    File.Delete(Application.StartupPath & "\" & "DORLAZAData.dll")
                End If
            End If
            If intCtr > 0 Then
                ' SaveTextToFile opens the path with a new StreamWriter, which replaces any
                ' earlier contents rather than appending.
                blnSuccess = SaveTextToFile(strDataName, Application.StartupPath & "\" & "DORLAZAData.dll")
                If blnSuccess = True Then
                Else
                    MessageBox.Show("Unable to Save Information....", "SelbeRen Program Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' Stops the welcome sound started by Activated before this form is hidden.
            Player1.Ctlcontrols.stop()

            Me.Hide()
            ' The main form and the status form receive the same credentials and version. Each is
            ' then given a reference to the other, and only the status form is shown here.
            Dim frmDORLAZA As New DORLAZAMain

            frmDORLAZA.strAcct = strAcct
            frmDORLAZA.strUser = strUser
            frmDORLAZA.strPassword = strPassword
            frmDORLAZA.strVersion = lblVersion.Text
            Dim frmStatus As New StatusForm

            frmStatus.frmPassed = frmDORLAZA
            frmStatus.strVersion = lblVersion.Text
            frmStatus.strAcct = strAcct
            frmStatus.strUser = strUser
            frmStatus.strPassword = strPassword
            frmDORLAZA.frmStatus = frmStatus
            frmStatus.Show()

        Else
            MessageBox.Show("Invalid Credentials.  Unable to Log you on at this time...", "SelbeRen Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnSignon.Enabled = True
            ' intFail is a form field, so it persists across attempts; the third rejected login
            ' ends the process. The button is re-enabled so the user can retry after each earlier
            ' failure.
            intFail = intFail + 1
            If intFail = 3 Then
                End
            End If
        End If

        Exit Function
' A StackFrame created with no arguments describes the current method, which supplies the method
' name. stdErrorHandler's code picks the outcome: 0 or 2 leave the function, 1 resumes at the
' statement after the one that failed, and 3 closes the form. Any other code falls through to Exit
' Function.
err_Handler:
        Dim objErr As New SoundBytesErrorClass
        Dim objStackTrace As New Diagnostics.StackFrame
        Dim strObjectName As String
        Dim strMethodName As String
        Dim strErrInfo As String

        Dim intRet As Integer
        strObjectName = Me.Name.ToString
        strMethodName = objStackTrace.GetMethod.ToString
        strErrInfo = Err.Number.ToString & " - " & Err.Description.ToString

        intRet = objErr.stdErrorHandler(strObjectName, strMethodName, strErrInfo)

        Select Case intRet
            Case 0
                Exit Function
            Case 1
                Resume Next
            Case 2
                intRet = 1
                Exit Function
            Case 3
                Me.Close()
        End Select
        Exit Function
    End Function
    Public intFail As Integer
    ''' <summary>
    ''' Enter (character 13) moves focus to the password box; every other key is left to the text
    ''' box.
    ''' </summary>
    Private Sub txtUser_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUser.KeyPress
        Dim intChar As Integer
        intChar = Asc(e.KeyChar)
        If intChar = 13 Then
            txtPassword.Focus()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter here calls checksignon directly, so it skips the empty-field checks and the button
    ''' disabling done in btnSignon_Click. Errors go through the same coded handler as checksignon.
    ''' </summary>
    Private Sub txtPassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        On Error GoTo errHandler

        Dim intChar As Integer
        intChar = Asc(e.KeyChar)
        If intChar = 13 Then
            checksignon(txtAcct.Text, txtUser.Text, txtPassword.Text)
        End If
        Exit Sub
errHandler:
        Dim objErr As New SoundBytesErrorClass
        Dim objStackTrace As New Diagnostics.StackFrame
        Dim strObjectName As String
        Dim strMethodName As String
        Dim strErrInfo As String

        Dim intRet As Integer
        strObjectName = Me.Name.ToString
        strMethodName = objStackTrace.GetMethod.ToString
        strErrInfo = Err.Number.ToString & " - " & Err.Description.ToString

        intRet = objErr.stdErrorHandler(strObjectName, strMethodName, strErrInfo)

        Select Case intRet
            Case 0
                Exit Sub
            Case 1
                Resume Next
            Case 2
                intRet = 1
                Exit Sub
            Case 3
                Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' DES needs an 8-byte key, so the first 8 characters of the key are taken as UTF-8. A key
    ''' shorter than 8 characters makes Substring throw. Non-ASCII characters that produce more than
    ''' 8 bytes make the key invalid. The default padding rounds up to whole 8-byte blocks. For
    ''' example, 5 bytes of text become 8 bytes, or 12 Base64 characters, and 8 bytes become 16
    ''' bytes, or 24 characters. On any failure the exception message is returned as if it were the
    ''' result.
    ''' </summary>
    Private Shared Function Encrypt _
    (ByVal strText As String, ByVal strEncrKey As String) As String


        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))

            Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(strText)
            Dim ms As MemoryStream = New MemoryStream()
            Dim cs As CryptoStream = New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()

            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Encrypt and must use the same key prefix and IV to recover the text. The array
    ''' declared above is replaced by FromBase64String. Invalid Base64, a wrong key or bad padding
    ''' throws, and the exception message is returned instead of plaintext.
    ''' </summary>
    Private Function Decrypt(ByVal strText As String, _
    ByVal sDecrKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim inputByteArray(strText.Length) As Byte

        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8))
            Dim des As New DESCryptoServiceProvider()
            inputByteArray = Convert.FromBase64String(strText)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), _
            CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            Return encoding.GetString(ms.ToArray)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Enter sends a Tab, moving focus to the next control in tab order. A period (character 46) is
    ''' marked handled, so it never reaches the account box.
    ''' </summary>
    Private Sub txtAcct_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAcct.KeyPress
        Dim intChar As Integer
        intChar = Asc(e.KeyChar)
        If intChar = 13 Then
            SendKeys.Send(Chr(9))
        ElseIf intChar = 46 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the write and close both succeed. ErrInfo is passed ByVal, so callers
    ''' learn of a failure only through the Boolean result.
    ''' </summary>
    Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByVal ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            Dim objReader As New System.IO.StreamWriter(FullPath)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function
    ''' <summary>
    ''' Reads the whole file and returns it, or returns Nothing on any error with the message placed
    ''' in the ByRef ErrInfo.
    ''' </summary>
    Function GetFileContents(ByVal FullPath As String, _
Optional ByRef ErrInfo As String = "") As String

        Dim strContents As String
        Dim objReader As StreamReader

        Try
            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
            Return Nothing
        End Try

    End Function 'GetFileContents


    ''' <summary>
    ''' The button is disabled first so that a second click cannot start another verification. Each
    ''' check treats whitespace-only input as empty, then re-enables the button and focuses the
    ''' missing field before leaving.
    ''' </summary>
    Private Sub btnSignon_Click() Handles btnSignon.Click
        On Error GoTo err_Handler

        btnSignon.Enabled = False

        If Trim(txtAcct.Text) = "" Then
            MessageBox.Show("Account Number Required!!!", "SelbeRen Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnSignon.Enabled = True
            txtAcct.Focus()
            Exit Sub
        End If
        If Trim(txtUser.Text) = "" Then
            MessageBox.Show("User Name Required!!!", "SelbeRen Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnSignon.Enabled = True
            txtUser.Focus()
            Exit Sub
        End If
        If Trim(txtPassword.Text) = "" Then
            MessageBox.Show("Password Required!!!", "SelbeRen Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnSignon.Enabled = True
            txtPassword.Focus()
            Exit Sub
        End If
        checksignon(txtAcct.Text, txtUser.Text, txtPassword.Text)
        Exit Sub
err_Handler:
        Dim objErr As New SoundBytesErrorClass
        Dim objStackTrace As New Diagnostics.StackFrame
        Dim strObjectName As String
        Dim strMethodName As String
        Dim strErrInfo As String

        Dim intRet As Integer
        strObjectName = Me.Name.ToString
        strMethodName = objStackTrace.GetMethod.ToString
        strErrInfo = Err.Number.ToString & " - " & Err.Description.ToString

        intRet = objErr.stdErrorHandler(strObjectName, strMethodName, strErrInfo)

        Select Case intRet
            Case 0
                Exit Sub
            Case 1
                Resume Next
            Case 2
                intRet = 1
                Exit Sub
            Case 3
                Me.Close()
        End Select
    End Sub
    Private Sub btnSignon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSignon.Load

    End Sub
End Class
End Namespace
