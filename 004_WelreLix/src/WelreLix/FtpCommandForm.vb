' Shows a running trace of FTP commands: the constructor subscribes to the given client's
' CommandTraced event, each trace is appended as its own line, and closing the form removes that
' handler from the shared client.
Imports ComponentSpace.Ftp
Imports System.Text

Namespace WelreLix
Public Class FtpCommandForm
    Inherits System.Windows.Forms.Form
    Private ftpClient As FtpClient

    Public Sub New(ByVal ftpClient As FtpClient, ByVal mybool As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The client is kept in a field so the Closed handler can remove the same subscription
        ' later.
        Me.ftpClient = ftpClient

        ' Register for command traced events.
        AddHandler Me.ftpClient.CommandTraced, _
            AddressOf OnCommandTraced
    End Sub

    Private Sub OnCommandTraced(ByVal sender As Object, _
    ByVal e As CommandTracedEventArgs)
        ' Adding a newline after each trace keeps successive commands on separate lines.
        Dim stringBuilder As New StringBuilder()

        stringBuilder.Append(e.TraceText)
        stringBuilder.Append(Environment.NewLine)

        textBox.AppendText(stringBuilder.ToString())
    End Sub

    Private Sub FtpCommandForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Unregister for command traced events.
        RemoveHandler Me.ftpClient.CommandTraced, AddressOf OnCommandTraced

    End Sub

    Private Sub textBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textBox.TextChanged

    End Sub

    Private Sub textBox_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textBox.TextChanged
    End Sub

End Class
End Namespace
