Namespace WelreLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents buttonConnect As System.Windows.Forms.Button
    Friend WithEvents textBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents textBoxUserName As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents textBoxServerAddress As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents textBoxPort As System.Windows.Forms.TextBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ConnectionForm))
        Me.buttonConnect = New System.Windows.Forms.Button()
        Me.textBoxPassword = New System.Windows.Forms.TextBox()
        Me.textBoxUserName = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.textBoxServerAddress = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.textBoxPort = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'buttonConnect
        '
        Me.buttonConnect.Location = New System.Drawing.Point(152, 24)
        Me.buttonConnect.Name = "buttonConnect"
        Me.buttonConnect.Size = New System.Drawing.Size(120, 23)
        Me.buttonConnect.TabIndex = 8
        Me.buttonConnect.Text = "Connect"
        '
        'textBoxPassword
        '
        Me.textBoxPassword.Location = New System.Drawing.Point(112, 104)
        Me.textBoxPassword.Name = "textBoxPassword"
        Me.textBoxPassword.PasswordChar = "*"c
        Me.textBoxPassword.Size = New System.Drawing.Size(168, 20)
        Me.textBoxPassword.TabIndex = 7
        Me.textBoxPassword.Text = "YOUR_FTP_PASSWORD"
        Me.textBoxPassword.Visible = False
        '
        'textBoxUserName
        '
        Me.textBoxUserName.Location = New System.Drawing.Point(112, 72)
        Me.textBoxUserName.Name = "textBoxUserName"
        Me.textBoxUserName.Size = New System.Drawing.Size(168, 20)
        Me.textBoxUserName.TabIndex = 5
        Me.textBoxUserName.Text = "YOUR_FTP_USER"
        Me.textBoxUserName.Visible = False
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 104)
        Me.label3.Name = "label3"
        Me.label3.TabIndex = 6
        Me.label3.Text = "&Password"
        Me.label3.Visible = False
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 72)
        Me.label2.Name = "label2"
        Me.label2.TabIndex = 4
        Me.label2.Text = "&User Name:"
        Me.label2.Visible = False
        '
        'textBoxServerAddress
        '
        Me.textBoxServerAddress.Location = New System.Drawing.Point(112, 8)
        Me.textBoxServerAddress.Name = "textBoxServerAddress"
        Me.textBoxServerAddress.Size = New System.Drawing.Size(168, 20)
        Me.textBoxServerAddress.TabIndex = 1
        Me.textBoxServerAddress.Text = "ftp.updates.example"
        Me.textBoxServerAddress.Visible = False
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Name = "label1"
        Me.label1.TabIndex = 0
        Me.label1.Text = "&Server Address:"
        Me.label1.Visible = False
        '
        'textBoxPort
        '
        Me.textBoxPort.Location = New System.Drawing.Point(112, 40)
        Me.textBoxPort.Name = "textBoxPort"
        Me.textBoxPort.Size = New System.Drawing.Size(168, 20)
        Me.textBoxPort.TabIndex = 3
        Me.textBoxPort.Text = "21"
        Me.textBoxPort.Visible = False
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 40)
        Me.label4.Name = "label4"
        Me.label4.TabIndex = 2
        Me.label4.Text = "Por&t:"
        Me.label4.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(16, 24)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        '
        'ConnectionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(288, 304)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.buttonConnect)
        Me.Controls.Add(Me.textBoxPassword)
        Me.Controls.Add(Me.textBoxUserName)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.textBoxServerAddress)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.textBoxPort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConnectionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download Update for SelbeRen"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
