Namespace WelreLix
    Partial Class StatusForm
        Inherits System.Windows.Forms.Form

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                If Not (theFtpClient Is Nothing) Then
                    theFtpClient.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer
        Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
        Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents InboxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ComposeMailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents SetupUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents RestoreStatusScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents HideStatusScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents AboutSelbeRenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents lblStatus As System.Windows.Forms.Label
        Friend WithEvents lblStatus2 As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents lblInbox As System.Windows.Forms.Label
        Friend WithEvents lblOutbox As System.Windows.Forms.Label
        Friend WithEvents lblDrafts As System.Windows.Forms.Label
        Friend WithEvents timerCheckMail As System.Windows.Forms.Timer
        Friend WithEvents Player1 As AxWMPLib.AxWindowsMediaPlayer
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents lblTotal As System.Windows.Forms.Label
        Friend WithEvents TimerCheckUpDown As System.Windows.Forms.Timer
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents lblTerror As System.Windows.Forms.Label
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents btnExit As System.Windows.Forms.Button
        Friend WithEvents btnCompose As System.Windows.Forms.Button
        Friend WithEvents btnHide As System.Windows.Forms.Button
        Friend WithEvents btnInbox As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatusForm))
            Me.Label1 = New System.Windows.Forms.Label
            Me.Label3 = New System.Windows.Forms.Label
            Me.Label2 = New System.Windows.Forms.Label
            Me.lblInbox = New System.Windows.Forms.Label
            Me.lblOutbox = New System.Windows.Forms.Label
            Me.lblDrafts = New System.Windows.Forms.Label
            Me.timerCheckMail = New System.Windows.Forms.Timer(Me.components)
            Me.Label4 = New System.Windows.Forms.Label
            Me.Label5 = New System.Windows.Forms.Label
            Me.lblTotal = New System.Windows.Forms.Label
            Me.TimerCheckUpDown = New System.Windows.Forms.Timer(Me.components)
            Me.Label6 = New System.Windows.Forms.Label
            Me.Label7 = New System.Windows.Forms.Label
            Me.Label8 = New System.Windows.Forms.Label
            Me.Panel1 = New System.Windows.Forms.Panel
            Me.lblTerror = New System.Windows.Forms.Label
            Me.Label9 = New System.Windows.Forms.Label
            Me.Label10 = New System.Windows.Forms.Label
            Me.btnExit = New System.Windows.Forms.Button
            Me.btnCompose = New System.Windows.Forms.Button
            Me.btnHide = New System.Windows.Forms.Button
            Me.btnInbox = New System.Windows.Forms.Button
            Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
            Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.InboxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.ComposeMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.SetupUsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.RestoreStatusScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.HideStatusScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.AboutSelbeRenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
            Me.lblStatus = New System.Windows.Forms.Label
            Me.Player1 = New AxWMPLib.AxWindowsMediaPlayer
            Me.lblStatus2 = New System.Windows.Forms.Label
            Me.Panel1.SuspendLayout()
            Me.ContextMenuStrip1.SuspendLayout()
            CType(Me.Player1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'Label1
            '
            Me.Label1.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.Color.White
            Me.Label1.Location = New System.Drawing.Point(8, 56)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(71, 24)
            Me.Label1.TabIndex = 49
            Me.Label1.Text = "Outbox"
            Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Label3
            '
            Me.Label3.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label3.ForeColor = System.Drawing.Color.White
            Me.Label3.Location = New System.Drawing.Point(8, 24)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(71, 23)
            Me.Label3.TabIndex = 50
            Me.Label3.Text = "Inbox"
            Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Label2
            '
            Me.Label2.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label2.ForeColor = System.Drawing.Color.White
            Me.Label2.Location = New System.Drawing.Point(8, 88)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(71, 24)
            Me.Label2.TabIndex = 48
            Me.Label2.Text = "Drafts"
            Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblInbox
            '
            Me.lblInbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.lblInbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblInbox.ForeColor = System.Drawing.Color.Black
            Me.lblInbox.Location = New System.Drawing.Point(136, 24)
            Me.lblInbox.Name = "lblInbox"
            Me.lblInbox.Size = New System.Drawing.Size(24, 23)
            Me.lblInbox.TabIndex = 51
            Me.lblInbox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblOutbox
            '
            Me.lblOutbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.lblOutbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblOutbox.ForeColor = System.Drawing.Color.Black
            Me.lblOutbox.Location = New System.Drawing.Point(88, 56)
            Me.lblOutbox.Name = "lblOutbox"
            Me.lblOutbox.Size = New System.Drawing.Size(40, 23)
            Me.lblOutbox.TabIndex = 52
            Me.lblOutbox.Text = "0"
            Me.lblOutbox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblDrafts
            '
            Me.lblDrafts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.lblDrafts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblDrafts.ForeColor = System.Drawing.Color.Black
            Me.lblDrafts.Location = New System.Drawing.Point(88, 88)
            Me.lblDrafts.Name = "lblDrafts"
            Me.lblDrafts.Size = New System.Drawing.Size(40, 23)
            Me.lblDrafts.TabIndex = 53
            Me.lblDrafts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'timerCheckMail
            '
            Me.timerCheckMail.Enabled = True
            Me.timerCheckMail.Interval = 20000
            '
            'Label4
            '
            Me.Label4.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label4.ForeColor = System.Drawing.Color.White
            Me.Label4.Location = New System.Drawing.Point(88, 24)
            Me.Label4.Name = "Label4"
            Me.Label4.Size = New System.Drawing.Size(42, 23)
            Me.Label4.TabIndex = 56
            Me.Label4.Text = "New"
            Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Label5
            '
            Me.Label5.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label5.ForeColor = System.Drawing.Color.White
            Me.Label5.Location = New System.Drawing.Point(168, 24)
            Me.Label5.Name = "Label5"
            Me.Label5.Size = New System.Drawing.Size(42, 23)
            Me.Label5.TabIndex = 57
            Me.Label5.Text = "Total"
            Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblTotal
            '
            Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTotal.ForeColor = System.Drawing.Color.Black
            Me.lblTotal.Location = New System.Drawing.Point(216, 24)
            Me.lblTotal.Name = "lblTotal"
            Me.lblTotal.Size = New System.Drawing.Size(28, 23)
            Me.lblTotal.TabIndex = 58
            Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'TimerCheckUpDown
            '
            Me.TimerCheckUpDown.Interval = 10000
            '
            'Label6
            '
            Me.Label6.Location = New System.Drawing.Point(144, 96)
            Me.Label6.Name = "Label6"
            Me.Label6.Size = New System.Drawing.Size(100, 23)
            Me.Label6.TabIndex = 0
            Me.Label6.Text = "SelbeRen"
            Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'Label7
            '
            Me.Label7.BackColor = System.Drawing.Color.Black
            Me.Label7.Font = New System.Drawing.Font("Perpetua Titling MT", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label7.ForeColor = System.Drawing.Color.White
            Me.Label7.Location = New System.Drawing.Point(136, 96)
            Me.Label7.Name = "Label7"
            Me.Label7.Size = New System.Drawing.Size(108, 24)
            Me.Label7.TabIndex = 59
            Me.Label7.Text = "SelbeRen"
            Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'Label8
            '
            Me.Label8.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label8.ForeColor = System.Drawing.Color.White
            Me.Label8.Location = New System.Drawing.Point(8, 120)
            Me.Label8.Name = "Label8"
            Me.Label8.Size = New System.Drawing.Size(120, 24)
            Me.Label8.TabIndex = 60
            Me.Label8.Text = "Terror Alert Level:"
            Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Panel1
            '
            Me.Panel1.Controls.Add(Me.lblTerror)
            Me.Panel1.Location = New System.Drawing.Point(136, 120)
            Me.Panel1.Name = "Panel1"
            Me.Panel1.Size = New System.Drawing.Size(108, 26)
            Me.Panel1.TabIndex = 61
            '
            'lblTerror
            '
            Me.lblTerror.BackColor = System.Drawing.Color.Red
            Me.lblTerror.Font = New System.Drawing.Font("Perpetua Titling MT", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTerror.Location = New System.Drawing.Point(0, 3)
            Me.lblTerror.Name = "lblTerror"
            Me.lblTerror.Size = New System.Drawing.Size(108, 21)
            Me.lblTerror.TabIndex = 0
            Me.lblTerror.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'Label9
            '
            Me.Label9.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label9.ForeColor = System.Drawing.Color.White
            Me.Label9.Location = New System.Drawing.Point(88, 24)
            Me.Label9.Name = "Label9"
            Me.Label9.Size = New System.Drawing.Size(42, 23)
            Me.Label9.TabIndex = 56
            Me.Label9.Text = "New"
            Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Label10
            '
            Me.Label10.BackColor = System.Drawing.SystemColors.ControlText
            Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label10.ForeColor = System.Drawing.Color.White
            Me.Label10.Location = New System.Drawing.Point(8, 24)
            Me.Label10.Name = "Label10"
            Me.Label10.Size = New System.Drawing.Size(71, 23)
            Me.Label10.TabIndex = 50
            Me.Label10.Text = "Inbox"
            Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'btnExit
            '
            Me.btnExit.Location = New System.Drawing.Point(195, 0)
            Me.btnExit.Name = "btnExit"
            Me.btnExit.Size = New System.Drawing.Size(49, 23)
            Me.btnExit.TabIndex = 62
            Me.btnExit.Text = "&Exit"
            '
            'btnCompose
            '
            Me.btnCompose.Location = New System.Drawing.Point(123, 0)
            Me.btnCompose.Name = "btnCompose"
            Me.btnCompose.Size = New System.Drawing.Size(66, 23)
            Me.btnCompose.TabIndex = 63
            Me.btnCompose.Text = "&Compose"
            '
            'btnHide
            '
            Me.btnHide.Location = New System.Drawing.Point(8, 0)
            Me.btnHide.Name = "btnHide"
            Me.btnHide.Size = New System.Drawing.Size(49, 23)
            Me.btnHide.TabIndex = 64
            Me.btnHide.Text = "&Hide"
            '
            'btnInbox
            '
            Me.btnInbox.Location = New System.Drawing.Point(63, 0)
            Me.btnInbox.Name = "btnInbox"
            Me.btnInbox.Size = New System.Drawing.Size(54, 23)
            Me.btnInbox.TabIndex = 65
            Me.btnInbox.Text = "&Inbox"
            '
            'NotifyIcon1
            '
            Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
            Me.NotifyIcon1.BalloonTipText = "You Have Mail"
            Me.NotifyIcon1.BalloonTipTitle = "SelbeRen"
            Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
            Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
            Me.NotifyIcon1.Text = "WelreLix"
            Me.NotifyIcon1.Visible = True
            '
            'ContextMenuStrip1
            '
            Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InboxToolStripMenuItem, Me.ComposeMailToolStripMenuItem, Me.SetupUsersToolStripMenuItem, Me.RestoreStatusScreenToolStripMenuItem, Me.HideStatusScreenToolStripMenuItem, Me.AboutSelbeRenToolStripMenuItem, Me.ExitToolStripMenuItem})
            Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
            Me.ContextMenuStrip1.Size = New System.Drawing.Size(194, 158)
            '
            'InboxToolStripMenuItem
            '
            Me.InboxToolStripMenuItem.Name = "InboxToolStripMenuItem"
            Me.InboxToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.InboxToolStripMenuItem.Text = "&Inbox"
            '
            'ComposeMailToolStripMenuItem
            '
            Me.ComposeMailToolStripMenuItem.Name = "ComposeMailToolStripMenuItem"
            Me.ComposeMailToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.ComposeMailToolStripMenuItem.Text = "&Compose Mail"
            '
            'SetupUsersToolStripMenuItem
            '
            Me.SetupUsersToolStripMenuItem.Name = "SetupUsersToolStripMenuItem"
            Me.SetupUsersToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.SetupUsersToolStripMenuItem.Text = "&Setup Users"
            '
            'RestoreStatusScreenToolStripMenuItem
            '
            Me.RestoreStatusScreenToolStripMenuItem.Name = "RestoreStatusScreenToolStripMenuItem"
            Me.RestoreStatusScreenToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.RestoreStatusScreenToolStripMenuItem.Text = "&Restore Status Screen"
            '
            'HideStatusScreenToolStripMenuItem
            '
            Me.HideStatusScreenToolStripMenuItem.Name = "HideStatusScreenToolStripMenuItem"
            Me.HideStatusScreenToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.HideStatusScreenToolStripMenuItem.Text = "&Hide Status Screen"
            '
            'AboutSelbeRenToolStripMenuItem
            '
            Me.AboutSelbeRenToolStripMenuItem.Name = "AboutSelbeRenToolStripMenuItem"
            Me.AboutSelbeRenToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.AboutSelbeRenToolStripMenuItem.Text = "&About SelbeRen"
            '
            'ExitToolStripMenuItem
            '
            Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
            Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
            Me.ExitToolStripMenuItem.Text = "&Exit"
            '
            'lblStatus
            '
            Me.lblStatus.BackColor = System.Drawing.Color.Silver
            Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblStatus.Location = New System.Drawing.Point(0, 0)
            Me.lblStatus.Name = "lblStatus"
            Me.lblStatus.Size = New System.Drawing.Size(252, 146)
            Me.lblStatus.TabIndex = 66
            Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'Player1
            '
            Me.Player1.Enabled = True
            Me.Player1.Location = New System.Drawing.Point(136, 56)
            Me.Player1.Name = "Player1"
            Me.Player1.OcxState = CType(resources.GetObject("Player1.OcxState"), System.Windows.Forms.AxHost.State)
            Me.Player1.Size = New System.Drawing.Size(108, 104)
            Me.Player1.TabIndex = 55
            '
            'lblStatus2
            '
            Me.lblStatus2.AutoSize = True
            Me.lblStatus2.Font = New System.Drawing.Font("Magneto", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblStatus2.Location = New System.Drawing.Point(143, 62)
            Me.lblStatus2.Name = "lblStatus2"
            Me.lblStatus2.Size = New System.Drawing.Size(0, 24)
            Me.lblStatus2.TabIndex = 67
            Me.lblStatus2.Visible = False
            '
            'StatusForm
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.BackColor = System.Drawing.SystemColors.GrayText
            Me.ClientSize = New System.Drawing.Size(249, 146)
            Me.ControlBox = False
            Me.Controls.Add(Me.lblStatus2)
            Me.Controls.Add(Me.btnHide)
            Me.Controls.Add(Me.btnInbox)
            Me.Controls.Add(Me.Panel1)
            Me.Controls.Add(Me.btnCompose)
            Me.Controls.Add(Me.Label4)
            Me.Controls.Add(Me.Label3)
            Me.Controls.Add(Me.Label8)
            Me.Controls.Add(Me.btnExit)
            Me.Controls.Add(Me.Label7)
            Me.Controls.Add(Me.lblTotal)
            Me.Controls.Add(Me.Label5)
            Me.Controls.Add(Me.lblDrafts)
            Me.Controls.Add(Me.lblOutbox)
            Me.Controls.Add(Me.lblInbox)
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.Label2)
            Me.Controls.Add(Me.Label9)
            Me.Controls.Add(Me.Label10)
            Me.Controls.Add(Me.Label6)
            Me.Controls.Add(Me.Player1)
            Me.Controls.Add(Me.lblStatus)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "StatusForm"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.Text = "DORLAZA Status Screen"
            Me.TopMost = True
            Me.Panel1.ResumeLayout(False)
            Me.ContextMenuStrip1.ResumeLayout(False)
            CType(Me.Player1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    End Class
End Namespace
