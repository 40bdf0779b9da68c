Namespace SelbeRen_Email
Partial Class DORLAZAMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblMain As System.Windows.Forms.Label
    Friend WithEvents dgMail As System.Windows.Forms.DataGrid
    Friend WithEvents dgMaster As System.Windows.Forms.DataGrid
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents lblCompanyAddress As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents timerCheckMail As System.Windows.Forms.Timer
    Friend WithEvents mnuCheckMail As System.Windows.Forms.MenuItem
    Friend WithEvents lblMail As System.Windows.Forms.Label
    Friend WithEvents mnuCompose As System.Windows.Forms.MenuItem
    Friend WithEvents lblUserLevel As System.Windows.Forms.Label
    Friend WithEvents lblUserID As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdmin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUsers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCurrentUserCount As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMaxUserCount As System.Windows.Forms.MenuItem
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents mnuUnread As System.Windows.Forms.MenuItem
    Friend WithEvents mnuForceField As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLevel1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLevel2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLevel3 As System.Windows.Forms.MenuItem
    Friend WithEvents Player1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuChangePassword As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DORLAZAMain))
        Me.dgMail = New System.Windows.Forms.DataGrid()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuCheckMail = New System.Windows.Forms.MenuItem()
        Me.mnuAdmin = New System.Windows.Forms.MenuItem()
        Me.mnuUsers = New System.Windows.Forms.MenuItem()
        Me.mnuAddUser = New System.Windows.Forms.MenuItem()
        Me.mnuEditUser = New System.Windows.Forms.MenuItem()
        Me.mnuDeleteUser = New System.Windows.Forms.MenuItem()
        Me.mnuCurrentUserCount = New System.Windows.Forms.MenuItem()
        Me.mnuMaxUserCount = New System.Windows.Forms.MenuItem()
        Me.mnuForceField = New System.Windows.Forms.MenuItem()
        Me.mnuLevel1 = New System.Windows.Forms.MenuItem()
        Me.mnuLevel2 = New System.Windows.Forms.MenuItem()
        Me.mnuLevel3 = New System.Windows.Forms.MenuItem()
        Me.mnuChangePassword = New System.Windows.Forms.MenuItem()
        Me.mnuCompose = New System.Windows.Forms.MenuItem()
        Me.mnuUnread = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.dgMaster = New System.Windows.Forms.DataGrid()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.lblCompanyAddress = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.timerCheckMail = New System.Windows.Forms.Timer(Me.components)
        Me.lblMail = New System.Windows.Forms.Label()
        Me.lblUserLevel = New System.Windows.Forms.Label()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Player1 = New AxWMPLib.AxWindowsMediaPlayer()
        CType(Me.dgMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Player1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMail
        '
        Me.dgMail.DataMember = ""
        Me.dgMail.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMail.Location = New System.Drawing.Point(0, 201)
        Me.dgMail.Name = "dgMail"
        Me.dgMail.Size = New System.Drawing.Size(19, 29)
        Me.dgMail.TabIndex = 0
        Me.dgMail.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCheckMail, Me.mnuAdmin, Me.mnuCompose, Me.mnuUnread, Me.mnuAbout})
        '
        'mnuCheckMail
        '
        Me.mnuCheckMail.Index = 0
        Me.mnuCheckMail.Text = "&In Box"
        '
        'mnuAdmin
        '
        Me.mnuAdmin.Index = 1
        Me.mnuAdmin.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUsers, Me.mnuForceField, Me.mnuChangePassword})
        Me.mnuAdmin.Text = "&Admin Functions"
        '
        'mnuUsers
        '
        Me.mnuUsers.Index = 0
        Me.mnuUsers.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddUser, Me.mnuEditUser, Me.mnuDeleteUser, Me.mnuCurrentUserCount, Me.mnuMaxUserCount})
        Me.mnuUsers.Text = "&Setup Users"
        '
        'mnuAddUser
        '
        Me.mnuAddUser.Index = 0
        Me.mnuAddUser.Text = "&Add User"
        '
        'mnuEditUser
        '
        Me.mnuEditUser.Index = 1
        Me.mnuEditUser.Text = "&Edit User"
        '
        'mnuDeleteUser
        '
        Me.mnuDeleteUser.Index = 2
        Me.mnuDeleteUser.Text = "&Delete User"
        '
        'mnuCurrentUserCount
        '
        Me.mnuCurrentUserCount.Index = 3
        Me.mnuCurrentUserCount.Text = "&Current User Count"
        '
        'mnuMaxUserCount
        '
        Me.mnuMaxUserCount.Index = 4
        Me.mnuMaxUserCount.Text = "&Max User Count"
        '
        'mnuForceField
        '
        Me.mnuForceField.Index = 1
        Me.mnuForceField.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLevel1, Me.mnuLevel2, Me.mnuLevel3})
        Me.mnuForceField.Text = "Set Force Field"
        '
        'mnuLevel1
        '
        Me.mnuLevel1.Checked = True
        Me.mnuLevel1.Index = 0
        Me.mnuLevel1.Text = "Level 1"
        '
        'mnuLevel2
        '
        Me.mnuLevel2.Index = 1
        Me.mnuLevel2.Text = "Level 2"
        '
        'mnuLevel3
        '
        Me.mnuLevel3.Index = 2
        Me.mnuLevel3.Text = "Level 3"
        '
        'mnuChangePassword
        '
        Me.mnuChangePassword.Index = 2
        Me.mnuChangePassword.Text = "&Change Password"
        '
        'mnuCompose
        '
        Me.mnuCompose.Index = 2
        Me.mnuCompose.Text = "&Compose Mail"
        '
        'mnuUnread
        '
        Me.mnuUnread.Index = 3
        Me.mnuUnread.Text = "&Unread Sent Mail"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 4
        Me.mnuAbout.Text = "&About"
        '
        'lblMain
        '
        Me.lblMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMain.ForeColor = System.Drawing.Color.Blue
        Me.lblMain.Location = New System.Drawing.Point(36, 9)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(388, 28)
        Me.lblMain.TabIndex = 1
        Me.lblMain.Text = "SelbeRen Secure Email"
        Me.lblMain.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dgMaster
        '
        Me.dgMaster.DataMember = ""
        Me.dgMaster.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMaster.Location = New System.Drawing.Point(0, 162)
        Me.dgMaster.Name = "dgMaster"
        Me.dgMaster.Size = New System.Drawing.Size(30, 36)
        Me.dgMaster.TabIndex = 2
        Me.dgMaster.Visible = False
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyName.Location = New System.Drawing.Point(12, 154)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(444, 20)
        Me.lblCompanyName.TabIndex = 3
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCompanyAddress
        '
        Me.lblCompanyAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyAddress.ForeColor = System.Drawing.Color.Black
        Me.lblCompanyAddress.Location = New System.Drawing.Point(12, 174)
        Me.lblCompanyAddress.Name = "lblCompanyAddress"
        Me.lblCompanyAddress.Size = New System.Drawing.Size(444, 23)
        Me.lblCompanyAddress.TabIndex = 4
        Me.lblCompanyAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCity
        '
        Me.lblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCity.ForeColor = System.Drawing.Color.Black
        Me.lblCity.Location = New System.Drawing.Point(12, 197)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(444, 25)
        Me.lblCity.TabIndex = 5
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(13, 233)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(444, 24)
        Me.lblUserName.TabIndex = 6
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'timerCheckMail
        '
        Me.timerCheckMail.Enabled = True
        Me.timerCheckMail.Interval = 20000
        '
        'lblMail
        '
        Me.lblMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMail.ForeColor = System.Drawing.Color.Black
        Me.lblMail.Location = New System.Drawing.Point(12, 257)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(444, 22)
        Me.lblMail.TabIndex = 7
        Me.lblMail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserLevel
        '
        Me.lblUserLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLevel.ForeColor = System.Drawing.Color.Black
        Me.lblUserLevel.Location = New System.Drawing.Point(8, 133)
        Me.lblUserLevel.Name = "lblUserLevel"
        Me.lblUserLevel.Size = New System.Drawing.Size(444, 21)
        Me.lblUserLevel.TabIndex = 8
        Me.lblUserLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserID
        '
        Me.lblUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserID.ForeColor = System.Drawing.Color.Black
        Me.lblUserID.Location = New System.Drawing.Point(13, 285)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(444, 21)
        Me.lblUserID.TabIndex = 9
        Me.lblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 353)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(478, 48)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "SelbeRen, Inc.  2006   (http://www.SelbeRen.example)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'label10
        '
        Me.label10.BackColor = System.Drawing.Color.Silver
        Me.label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label10.ForeColor = System.Drawing.Color.Black
        Me.label10.Location = New System.Drawing.Point(142, 323)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(72, 20)
        Me.label10.TabIndex = 14
        Me.label10.Text = "Version:"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Silver
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Black
        Me.lblVersion.Location = New System.Drawing.Point(247, 323)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(72, 20)
        Me.lblVersion.TabIndex = 15
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(134, 40)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(206, 78)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 77
        Me.PictureBox1.TabStop = False
        '
        'Player1
        '
        Me.Player1.Enabled = True
        Me.Player1.Location = New System.Drawing.Point(12, 353)
        Me.Player1.Name = "Player1"
        Me.Player1.OcxState = CType(resources.GetObject("Player1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Player1.Size = New System.Drawing.Size(43, 39)
        Me.Player1.TabIndex = 76
        '
        'DORLAZAMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(473, 398)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.lblUserLevel)
        Me.Controls.Add(Me.lblMail)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.lblCompanyAddress)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.lblMain)
        Me.Controls.Add(Me.dgMail)
        Me.Controls.Add(Me.dgMaster)
        Me.Controls.Add(Me.Player1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "DORLAZAMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SelbeRen Email Service"
        CType(Me.dgMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Player1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
