Imports ComponentSpace.Ftp

Namespace WelreLix
''' <summary>
''' Dialog that connects with the settings in its hidden text boxes, which the designer pre-fills;
''' the connect runs asynchronously and the form closes when it completes.
''' </summary>
Public Class ConnectionForm
    Inherits System.Windows.Forms.Form
    Private theFtpClient As New FtpClient()

    ''' <summary>
    ''' Runs once per connect attempt; the form closes whether the connect succeeded or failed.
    ''' </summary>
    Private Sub OnConnectCompleted(ByVal sender As System.Object, _
        ByVal e As ComponentSpace.Ftp.FtpOperationCompletedEventArgs)
        Try
            ' EndConnect raises any failure from the background connect, so it must sit inside the
            ' Try to reach the message box.
            theFtpClient.EndConnect(e.AsyncResult)
        Catch ex As Exception
            MessageBox.Show("The connection failed." + Environment.NewLine + _
            ex.Message, "Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Unregister connection completed event handler.
        RemoveHandler theFtpClient.ConnectCompleted, _
                    AddressOf OnConnectCompleted

        ' Close the connection form.
        Me.Close()
    End Sub

    ' Connect to FTP server.
    Private Sub Connect()
        ' Read the connection parameters.

        Dim port As Integer

        ' Fields are checked in the order server, port, user; the first empty one gets focus and
        ' nothing is sent.
        If Me.textBoxServerAddress.TextLength = 0 Then
            MessageBox.Show("A server address is required. For example, ftp.microsoft.com.", _
                "FTP Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.textBoxServerAddress.Focus()
            Exit Sub
        End If

        If Me.textBoxPort.TextLength = 0 Then
            MessageBox.Show("A port number is required. For example, the default port is 21.", _
                "FTP Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.textBoxPort.Focus()
            Exit Sub
        End If

        If Me.textBoxUserName.TextLength = 0 Then
            MessageBox.Show("A user name is required. For example, anonymous.", _
                "Test FTP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.textBoxUserName.Focus()
            Exit Sub
        End If

        ' Parse out the port number.
        port = 0

        Try
            ' Text that is not a positive Int32, for example "abc", "0" or "99999999999", lands in the Catch.
            port = Integer.Parse(Me.textBoxPort.Text)
            If port <= 0 Then Throw New FormatException()

        Catch
            MessageBox.Show("The port number must be a positive integer. " + _
                "For example, the default port is 21.", "FTP Test", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.textBoxPort.Focus()
            Exit Sub
        End Try


        ' Make sure that the text editors aren't editable while the
        ' connection is in progress.
        Me.textBoxServerAddress.Enabled = False
        Me.textBoxPort.Enabled = False
        Me.textBoxUserName.Enabled = False
        Me.textBoxPassword.Enabled = False

        ' Change the button's label so that it's clear that
        ' it's now used for cancelling the connection progress.
        Me.buttonConnect.Text = "Stop"
        ' Make sure that the button isn't enabled while the connection
        ' is in progress.
        Me.buttonConnect.Enabled = False

        ' Bring the Connect form to the front so that it's obvious
        ' that work is being done in the UI context of another application.
        Me.BringToFront()

        ' The completion handler is registered before BeginConnect so that a connect which
        ' finishes at once still reaches OnConnectCompleted.
        Me.Show()

        ' Register connection completed event.
        AddHandler Me.theFtpClient.ConnectCompleted, _
                    AddressOf OnConnectCompleted

        ' Connect to the FTP server.
        Me.theFtpClient.BeginConnect(Me.textBoxServerAddress.Text, _
            port, Me.textBoxUserName.Text, Me.textBoxPassword.Text)
    End Sub

    ' Stop connecting in progress.
    Private Sub StopConnecting()
        ' Unregister connection completed event handler.
        RemoveHandler FtpClient.ConnectCompleted, _
                    AddressOf OnConnectCompleted

        ' Stop connection.
        Me.theFtpClient.Disconnect()

        ' Make the text editors editable again.
        Me.textBoxServerAddress.Enabled = True
        Me.textBoxPort.Enabled = True
        Me.textBoxUserName.Enabled = True
        Me.textBoxPassword.Enabled = True
    End Sub

    Private Sub buttonConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonConnect.Click
        ' The button label is the state flag, so this text must match the designer's "Connect"
        ' exactly.
        If (Me.buttonConnect.Text = "Connect") Then
            Connect()
        Else
            StopConnecting()
        End If
    End Sub

    ' Get the server name.
    Public ReadOnly Property ServerName() As String
        Get
            Return textBoxServerAddress.Text
        End Get
    End Property

    ' Get or set the ftp client.
    Public Property FtpClient() As FtpClient
        Get
            Return Me.theFtpClient
        End Get
        Set(ByVal Value As FtpClient)
            ' Handlers are added on whichever client is current when Connect runs, so replace the
            ' client before connecting.
            Me.theFtpClient = Value
        End Set
    End Property

    Private Sub ConnectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ConnectionForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' End exits the whole application, not only this dialog.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        End
    End Sub
End Class
End Namespace
