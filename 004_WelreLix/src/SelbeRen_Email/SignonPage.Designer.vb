Namespace SelbeRen_Email
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignonPage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAcct As System.Windows.Forms.TextBox
    Friend WithEvents cbSaveAcct As System.Windows.Forms.CheckBox
    Friend WithEvents cbSaveUserID As System.Windows.Forms.CheckBox
    Friend WithEvents cbSavePassword As System.Windows.Forms.CheckBox
    Friend WithEvents Player1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSignon As OvalButton.OvalButton

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SignonPage))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtAcct = New System.Windows.Forms.TextBox
        Me.cbSaveAcct = New System.Windows.Forms.CheckBox
        Me.cbSaveUserID = New System.Windows.Forms.CheckBox
        Me.cbSavePassword = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblError = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.label10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Player1 = New AxWMPLib.AxWindowsMediaPlayer
        Me.btnSignon = New OvalButton.OvalButton
        Me.Panel1.SuspendLayout()
        CType(Me.Player1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(327, 32)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "SelbeRen Secure Email"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 24)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "User ID:"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Password:"
        '
        'txtUser
        '
        Me.txtUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser.Location = New System.Drawing.Point(136, 80)
        Me.txtUser.MaxLength = 10
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(136, 20)
        Me.txtUser.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(136, 112)
        Me.txtPassword.MaxLength = 10
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(136, 20)
        Me.txtPassword.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 24)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Acct #:"
        '
        'txtAcct
        '
        Me.txtAcct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcct.Location = New System.Drawing.Point(136, 48)
        Me.txtAcct.MaxLength = 10
        Me.txtAcct.Name = "txtAcct"
        Me.txtAcct.Size = New System.Drawing.Size(136, 20)
        Me.txtAcct.TabIndex = 0
        '
        'cbSaveAcct
        '
        Me.cbSaveAcct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSaveAcct.Location = New System.Drawing.Point(280, 48)
        Me.cbSaveAcct.Name = "cbSaveAcct"
        Me.cbSaveAcct.Size = New System.Drawing.Size(74, 24)
        Me.cbSaveAcct.TabIndex = 1
        Me.cbSaveAcct.TabStop = False
        Me.cbSaveAcct.Text = "Save"
        '
        'cbSaveUserID
        '
        Me.cbSaveUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSaveUserID.Location = New System.Drawing.Point(280, 80)
        Me.cbSaveUserID.Name = "cbSaveUserID"
        Me.cbSaveUserID.Size = New System.Drawing.Size(74, 24)
        Me.cbSaveUserID.TabIndex = 3
        Me.cbSaveUserID.TabStop = False
        Me.cbSaveUserID.Text = "Save"
        '
        'cbSavePassword
        '
        Me.cbSavePassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSavePassword.Location = New System.Drawing.Point(280, 112)
        Me.cbSavePassword.Name = "cbSavePassword"
        Me.cbSavePassword.Size = New System.Drawing.Size(74, 24)
        Me.cbSavePassword.TabIndex = 5
        Me.cbSavePassword.TabStop = False
        Me.cbSavePassword.Text = "Save"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblError)
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Controls.Add(Me.label10)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(16, 229)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(327, 106)
        Me.Panel1.TabIndex = 76
        '
        'lblError
        '
        Me.lblError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.Location = New System.Drawing.Point(71, 10)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(200, 24)
        Me.lblError.TabIndex = 13
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblError.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(196, 34)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(72, 24)
        Me.lblVersion.TabIndex = 15
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'label10
        '
        Me.label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label10.Location = New System.Drawing.Point(68, 34)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(88, 24)
        Me.label10.TabIndex = 14
        Me.label10.Text = "Version:"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(47, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(241, 24)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "SelbeRen, Inc.  2006"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Player1
        '
        Me.Player1.Enabled = True
        Me.Player1.Location = New System.Drawing.Point(136, 182)
        Me.Player1.Name = "Player1"
        Me.Player1.OcxState = CType(resources.GetObject("Player1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Player1.Size = New System.Drawing.Size(104, 106)
        Me.Player1.TabIndex = 75
        '
        'btnSignon
        '
        Me.btnSignon.ColorAngle = 45
        Me.btnSignon.EndColor = System.Drawing.Color.Blue
        Me.btnSignon.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnSignon.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnSignon.height = 35
        Me.btnSignon.Location = New System.Drawing.Point(146, 141)
        Me.btnSignon.Name = "btnSignon"
        Me.btnSignon.ShowFocus = True
        Me.btnSignon.Size = New System.Drawing.Size(80, 35)
        Me.btnSignon.StartColor = System.Drawing.Color.Magenta
        Me.btnSignon.TabIndex = 77
        Me.btnSignon.text = "Login"
        Me.btnSignon.width = 80
        '
        'SignonPage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(355, 342)
        Me.Controls.Add(Me.btnSignon)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cbSavePassword)
        Me.Controls.Add(Me.cbSaveUserID)
        Me.Controls.Add(Me.cbSaveAcct)
        Me.Controls.Add(Me.txtAcct)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Player1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "SignonPage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SelbeRen Login"
        Me.Panel1.ResumeLayout(False)
        CType(Me.Player1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
