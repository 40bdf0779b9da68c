Imports System.IO
Imports System.IO.File
Imports System.Drawing.Printing
Imports OvalButton
Imports MiroRex


Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComposeMailMessageForm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnForward = New System.Windows.Forms.Button()
        Me.btnReply = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.dgUsers = New System.Windows.Forms.DataGrid()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.PanelMsgInfo = New System.Windows.Forms.Panel()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.txtManual = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMsgDate = New System.Windows.Forms.TextBox()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.cbUsers = New System.Windows.Forms.ComboBox()
        Me.txtMsgID = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PanelMessage = New System.Windows.Forms.Panel()
        Me.txtHeaderC = New System.Windows.Forms.RichTextBox()
        Me.txtHeaderB = New System.Windows.Forms.RichTextBox()
        Me.lblSectionC = New System.Windows.Forms.Label()
        Me.tsHeaderA = New System.Windows.Forms.ToolStrip()
        Me.btnBold = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsItalic = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnUnderLine = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFontSize = New System.Windows.Forms.ToolStripSplitButton()
        Me.cbFont8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton3 = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnBlue1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnYellow1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGreen1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBrown1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRed1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrange1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBlack1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.tsHeaderB = New System.Windows.Forms.ToolStrip()
        Me.btnBoldB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnItalicB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnUnderLineB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.cbFont82 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFOnt92 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont102 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFOnt112 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFOnt122 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont132 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont142 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont152 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont162 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton4 = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnBlue2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnYellow2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGreen2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBrown2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRed2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrange2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBlack2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.tsHeaderC = New System.Windows.Forms.ToolStrip()
        Me.btnboldc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnItalicC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnUnderLineC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton2 = New System.Windows.Forms.ToolStripSplitButton()
        Me.cbFont83 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont93 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont103 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont123 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont133 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont143 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont153 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFont163 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton5 = New System.Windows.Forms.ToolStripSplitButton()
        Me.btnBlue3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnYellow3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnGreen3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBrown3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnred3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOrange3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBlack3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtHeaderA = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSectionB = New System.Windows.Forms.Label()
        Me.lblSectionA = New System.Windows.Forms.Label()
        Me.btnNoForward = New OvalButton.OvalButton()
        Me.btnConfirmReceipt = New OvalButton.OvalButton()
        Me.btnADWarning = New OvalButton.OvalButton()
        Me.btnNoPhoto = New OvalButton.OvalButton()
        Me.btnPostDestruct = New OvalButton.OvalButton()
        Me.btnDODDelete = New OvalButton.OvalButton()
        Me.btnAttach = New OvalButton.OvalButton()
        Me.btnViewOnceAttachment = New OvalButton.OvalButton()
        Me.btnReadOnceC = New OvalButton.OvalButton()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.btnReadOnceB = New OvalButton.OvalButton()
        Me.btnReadOnceA = New OvalButton.OvalButton()
        Me.btn128 = New OvalButton.OvalButton()
        Me.cbTimer = New System.Windows.Forms.ComboBox()
        Me.txtDecrypt = New System.Windows.Forms.TextBox()
        Me.lblMsgTimer = New System.Windows.Forms.Label()
        Me.lblDecrypt = New System.Windows.Forms.Label()
        Me.cbAttach = New System.Windows.Forms.CheckBox()
        Me.cbViewOnce = New System.Windows.Forms.CheckBox()
        Me.cbReadOnceC = New System.Windows.Forms.CheckBox()
        Me.cbReadOnceB = New System.Windows.Forms.CheckBox()
        Me.cbReadOnceA = New System.Windows.Forms.CheckBox()
        Me.cb128 = New System.Windows.Forms.CheckBox()
        Me.cbAdWarning = New System.Windows.Forms.CheckBox()
        Me.cbNoPhoto = New System.Windows.Forms.CheckBox()
        Me.cbPostDestruct = New System.Windows.Forms.CheckBox()
        Me.cbDODDeletion = New System.Windows.Forms.CheckBox()
        Me.cbNoForward = New System.Windows.Forms.CheckBox()
        Me.cbConfirmReceipt = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.OFDAttach = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lstSendTo = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.btnAddFolder = New System.Windows.Forms.Button()
        Me.btnRemoveSub = New System.Windows.Forms.Button()
        Me.btnAddSub = New System.Windows.Forms.Button()
        Me.btnRemoveFolder = New System.Windows.Forms.Button()
        Me.dgFolders = New System.Windows.Forms.DataGrid()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblDrafts = New System.Windows.Forms.Label()
        Me.lblOutbox = New System.Windows.Forms.Label()
        Me.lblTerror = New System.Windows.Forms.Label()
        Me.lblInbox = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.statusBar = New System.Windows.Forms.StatusBar()
        Me.statusBarPanelStatus = New System.Windows.Forms.StatusBarPanel()
        Me.statusBarPanelTransferMode = New System.Windows.Forms.StatusBarPanel()
        Me.Player1 = New AxWMPLib.AxWindowsMediaPlayer()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.timerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.timerCurrentTimeC = New System.Windows.Forms.Timer(Me.components)
        Me.timerCurrentTimeA = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCurrentTimeB = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSeconds = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lstExternal = New System.Windows.Forms.ListBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblExternal = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMsgInfo.SuspendLayout()
        Me.PanelMessage.SuspendLayout()
        Me.tsHeaderA.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.tsHeaderB.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.tsHeaderC.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.dgFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.statusBarPanelStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statusBarPanelTransferMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Player1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lstFiles)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnForward)
        Me.Panel1.Controls.Add(Me.btnReply)
        Me.Panel1.Controls.Add(Me.btnSend)
        Me.Panel1.Location = New System.Drawing.Point(561, 422)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(420, 190)
        Me.Panel1.TabIndex = 66
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Blue
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(117, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(208, 23)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "File Attachments"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstFiles
        '
        Me.lstFiles.BackColor = System.Drawing.Color.Silver
        Me.lstFiles.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFiles.ForeColor = System.Drawing.Color.White
        Me.lstFiles.ItemHeight = 14
        Me.lstFiles.Location = New System.Drawing.Point(8, 80)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.ScrollAlwaysVisible = True
        Me.lstFiles.Size = New System.Drawing.Size(405, 102)
        Me.lstFiles.TabIndex = 66
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Desktop
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Yellow
        Me.Label6.Location = New System.Drawing.Point(88, 248)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(320, 23)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "Double Click on Attachment to Initiate Download"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Blue
        Me.btnClose.Font = New System.Drawing.Font("Book Antiqua", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(9, 11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(76, 32)
        Me.btnClose.TabIndex = 60
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Blue
        Me.btnDelete.Enabled = False
        Me.btnDelete.Font = New System.Drawing.Font("Book Antiqua", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(341, 11)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(76, 32)
        Me.btnDelete.TabIndex = 63
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnForward
        '
        Me.btnForward.BackColor = System.Drawing.Color.Blue
        Me.btnForward.Enabled = False
        Me.btnForward.Font = New System.Drawing.Font("Book Antiqua", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnForward.ForeColor = System.Drawing.Color.White
        Me.btnForward.Location = New System.Drawing.Point(263, 11)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(76, 32)
        Me.btnForward.TabIndex = 62
        Me.btnForward.Text = "&Forward"
        Me.btnForward.UseVisualStyleBackColor = False
        '
        'btnReply
        '
        Me.btnReply.BackColor = System.Drawing.Color.Blue
        Me.btnReply.Enabled = False
        Me.btnReply.Font = New System.Drawing.Font("Book Antiqua", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReply.ForeColor = System.Drawing.Color.White
        Me.btnReply.Location = New System.Drawing.Point(91, 11)
        Me.btnReply.Name = "btnReply"
        Me.btnReply.Size = New System.Drawing.Size(76, 32)
        Me.btnReply.TabIndex = 61
        Me.btnReply.Text = "&Reply"
        Me.btnReply.UseVisualStyleBackColor = False
        '
        'btnSend
        '
        Me.btnSend.BackgroundImage = CType(resources.GetObject("btnSend.BackgroundImage"), System.Drawing.Image)
        Me.btnSend.Location = New System.Drawing.Point(178, 3)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(70, 49)
        Me.btnSend.TabIndex = 59
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgUsers
        '
        Me.dgUsers.DataMember = ""
        Me.dgUsers.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgUsers.Location = New System.Drawing.Point(-5, 667)
        Me.dgUsers.Name = "dgUsers"
        Me.dgUsers.Size = New System.Drawing.Size(86, 69)
        Me.dgUsers.TabIndex = 68
        Me.dgUsers.Visible = False
        '
        'DataGrid1
        '
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(79, 667)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(81, 69)
        Me.DataGrid1.TabIndex = 67
        Me.DataGrid1.Visible = False
        '
        'PanelMsgInfo
        '
        Me.PanelMsgInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMsgInfo.Controls.Add(Me.txtCC)
        Me.PanelMsgInfo.Controls.Add(Me.txtManual)
        Me.PanelMsgInfo.Controls.Add(Me.Label10)
        Me.PanelMsgInfo.Controls.Add(Me.Label9)
        Me.PanelMsgInfo.Controls.Add(Me.txtMsgDate)
        Me.PanelMsgInfo.Controls.Add(Me.txtFrom)
        Me.PanelMsgInfo.Controls.Add(Me.txtSubject)
        Me.PanelMsgInfo.Controls.Add(Me.btnAdd)
        Me.PanelMsgInfo.Controls.Add(Me.cbUsers)
        Me.PanelMsgInfo.Controls.Add(Me.txtMsgID)
        Me.PanelMsgInfo.Controls.Add(Me.Label5)
        Me.PanelMsgInfo.Controls.Add(Me.Label1)
        Me.PanelMsgInfo.Controls.Add(Me.Label3)
        Me.PanelMsgInfo.Controls.Add(Me.Label2)
        Me.PanelMsgInfo.Controls.Add(Me.Label7)
        Me.PanelMsgInfo.Location = New System.Drawing.Point(560, 8)
        Me.PanelMsgInfo.Name = "PanelMsgInfo"
        Me.PanelMsgInfo.Size = New System.Drawing.Size(420, 147)
        Me.PanelMsgInfo.TabIndex = 70
        '
        'txtCC
        '
        Me.txtCC.BackColor = System.Drawing.Color.Silver
        Me.txtCC.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCC.ForeColor = System.Drawing.Color.White
        Me.txtCC.Location = New System.Drawing.Point(92, 114)
        Me.txtCC.MaxLength = 100
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(246, 20)
        Me.txtCC.TabIndex = 62
        '
        'txtManual
        '
        Me.txtManual.BackColor = System.Drawing.Color.Silver
        Me.txtManual.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManual.ForeColor = System.Drawing.Color.White
        Me.txtManual.Location = New System.Drawing.Point(92, 95)
        Me.txtManual.MaxLength = 100
        Me.txtManual.Name = "txtManual"
        Me.txtManual.Size = New System.Drawing.Size(246, 20)
        Me.txtManual.TabIndex = 61
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Blue
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(8, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 15)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "Outside EMail"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Blue
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(8, 95)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 15)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "Manual Entry"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMsgDate
        '
        Me.txtMsgDate.BackColor = System.Drawing.Color.Silver
        Me.txtMsgDate.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsgDate.ForeColor = System.Drawing.Color.White
        Me.txtMsgDate.Location = New System.Drawing.Point(303, 6)
        Me.txtMsgDate.Name = "txtMsgDate"
        Me.txtMsgDate.ReadOnly = True
        Me.txtMsgDate.Size = New System.Drawing.Size(113, 20)
        Me.txtMsgDate.TabIndex = 49
        '
        'txtFrom
        '
        Me.txtFrom.BackColor = System.Drawing.Color.Silver
        Me.txtFrom.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrom.ForeColor = System.Drawing.Color.White
        Me.txtFrom.Location = New System.Drawing.Point(93, 29)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.ReadOnly = True
        Me.txtFrom.Size = New System.Drawing.Size(144, 20)
        Me.txtFrom.TabIndex = 50
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.Silver
        Me.txtSubject.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.ForeColor = System.Drawing.Color.White
        Me.txtSubject.Location = New System.Drawing.Point(93, 48)
        Me.txtSubject.MaxLength = 100
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ReadOnly = True
        Me.txtSubject.Size = New System.Drawing.Size(323, 20)
        Me.txtSubject.TabIndex = 51
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.Blue
        Me.btnAdd.Enabled = False
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.Color.White
        Me.btnAdd.Location = New System.Drawing.Point(344, 67)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(72, 24)
        Me.btnAdd.TabIndex = 55
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'cbUsers
        '
        Me.cbUsers.BackColor = System.Drawing.Color.Silver
        Me.cbUsers.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUsers.ForeColor = System.Drawing.Color.White
        Me.cbUsers.Location = New System.Drawing.Point(92, 70)
        Me.cbUsers.Name = "cbUsers"
        Me.cbUsers.Size = New System.Drawing.Size(246, 24)
        Me.cbUsers.TabIndex = 52
        Me.cbUsers.Text = "ComboBox1"
        '
        'txtMsgID
        '
        Me.txtMsgID.BackColor = System.Drawing.Color.Silver
        Me.txtMsgID.Font = New System.Drawing.Font("Book Antiqua", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsgID.ForeColor = System.Drawing.Color.White
        Me.txtMsgID.Location = New System.Drawing.Point(92, 6)
        Me.txtMsgID.Name = "txtMsgID"
        Me.txtMsgID.ReadOnly = True
        Me.txtMsgID.Size = New System.Drawing.Size(145, 20)
        Me.txtMsgID.TabIndex = 48
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Blue
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(239, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 15)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Msg Date:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Blue
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(8, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 15)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "From"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Blue
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(8, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 15)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "Msg ID"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Blue
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 15)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "Subject"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Blue
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(8, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 15)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "Recipients"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelMessage
        '
        Me.PanelMessage.BackColor = System.Drawing.Color.Silver
        Me.PanelMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMessage.Controls.Add(Me.txtHeaderC)
        Me.PanelMessage.Controls.Add(Me.txtHeaderB)
        Me.PanelMessage.Controls.Add(Me.lblSectionC)
        Me.PanelMessage.Controls.Add(Me.tsHeaderA)
        Me.PanelMessage.Controls.Add(Me.Panel4)
        Me.PanelMessage.Controls.Add(Me.Panel5)
        Me.PanelMessage.Controls.Add(Me.txtHeaderA)
        Me.PanelMessage.Controls.Add(Me.lblSectionB)
        Me.PanelMessage.Controls.Add(Me.lblSectionA)
        Me.PanelMessage.Location = New System.Drawing.Point(268, 8)
        Me.PanelMessage.Name = "PanelMessage"
        Me.PanelMessage.Size = New System.Drawing.Size(287, 604)
        Me.PanelMessage.TabIndex = 72
        '
        'txtHeaderC
        '
        Me.txtHeaderC.AutoWordSelection = True
        Me.txtHeaderC.Location = New System.Drawing.Point(1, 379)
        Me.txtHeaderC.MaxLength = 4000
        Me.txtHeaderC.Name = "txtHeaderC"
        Me.txtHeaderC.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtHeaderC.ShowSelectionMargin = True
        Me.txtHeaderC.Size = New System.Drawing.Size(284, 214)
        Me.txtHeaderC.TabIndex = 73
        Me.txtHeaderC.Text = ""
        '
        'txtHeaderB
        '
        Me.txtHeaderB.AutoWordSelection = True
        Me.txtHeaderB.Location = New System.Drawing.Point(0, 159)
        Me.txtHeaderB.MaxLength = 4000
        Me.txtHeaderB.Name = "txtHeaderB"
        Me.txtHeaderB.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtHeaderB.ShowSelectionMargin = True
        Me.txtHeaderB.Size = New System.Drawing.Size(282, 178)
        Me.txtHeaderB.TabIndex = 68
        Me.txtHeaderB.Text = ""
        '
        'lblSectionC
        '
        Me.lblSectionC.BackColor = System.Drawing.Color.Blue
        Me.lblSectionC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectionC.ForeColor = System.Drawing.Color.White
        Me.lblSectionC.Location = New System.Drawing.Point(3, 363)
        Me.lblSectionC.Name = "lblSectionC"
        Me.lblSectionC.Size = New System.Drawing.Size(283, 18)
        Me.lblSectionC.TabIndex = 66
        Me.lblSectionC.Text = "Section C"
        '
        'tsHeaderA
        '
        Me.tsHeaderA.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBold, Me.ToolStripSeparator1, Me.tsItalic, Me.ToolStripSeparator2, Me.btnUnderLine, Me.ToolStripSeparator7, Me.btnFontSize, Me.ToolStripSplitButton3})
        Me.tsHeaderA.Location = New System.Drawing.Point(0, 0)
        Me.tsHeaderA.Name = "tsHeaderA"
        Me.tsHeaderA.Size = New System.Drawing.Size(285, 25)
        Me.tsHeaderA.TabIndex = 74
        Me.tsHeaderA.Text = "ToolStrip1"
        '
        'btnBold
        '
        Me.btnBold.CheckOnClick = True
        Me.btnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBold.ForeColor = System.Drawing.Color.White
        Me.btnBold.Image = CType(resources.GetObject("btnBold.Image"), System.Drawing.Image)
        Me.btnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBold.Name = "btnBold"
        Me.btnBold.Size = New System.Drawing.Size(23, 22)
        Me.btnBold.Text = "Bold"
        Me.btnBold.ToolTipText = "Bold"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsItalic
        '
        Me.tsItalic.CheckOnClick = True
        Me.tsItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsItalic.ForeColor = System.Drawing.Color.White
        Me.tsItalic.Image = CType(resources.GetObject("tsItalic.Image"), System.Drawing.Image)
        Me.tsItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsItalic.Name = "tsItalic"
        Me.tsItalic.Size = New System.Drawing.Size(23, 22)
        Me.tsItalic.Text = "Italic"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnUnderLine
        '
        Me.btnUnderLine.CheckOnClick = True
        Me.btnUnderLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUnderLine.ForeColor = System.Drawing.Color.White
        Me.btnUnderLine.Image = CType(resources.GetObject("btnUnderLine.Image"), System.Drawing.Image)
        Me.btnUnderLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnderLine.Name = "btnUnderLine"
        Me.btnUnderLine.Size = New System.Drawing.Size(23, 22)
        Me.btnUnderLine.Text = "Underline"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btnFontSize
        '
        Me.btnFontSize.BackColor = System.Drawing.Color.Silver
        Me.btnFontSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFontSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cbFont8, Me.cbFont9, Me.cbFont10, Me.cbFont11, Me.cbFont12, Me.cbFont13, Me.cbFont14, Me.cbFont15, Me.cbFont16})
        Me.btnFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFontSize.ForeColor = System.Drawing.Color.Black
        Me.btnFontSize.Image = CType(resources.GetObject("btnFontSize.Image"), System.Drawing.Image)
        Me.btnFontSize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFontSize.Name = "btnFontSize"
        Me.btnFontSize.Size = New System.Drawing.Size(47, 22)
        Me.btnFontSize.Text = "Size"
        '
        'cbFont8
        '
        Me.cbFont8.CheckOnClick = True
        Me.cbFont8.Name = "cbFont8"
        Me.cbFont8.Size = New System.Drawing.Size(92, 22)
        Me.cbFont8.Text = "8"
        '
        'cbFont9
        '
        Me.cbFont9.CheckOnClick = True
        Me.cbFont9.Name = "cbFont9"
        Me.cbFont9.Size = New System.Drawing.Size(92, 22)
        Me.cbFont9.Text = "9"
        '
        'cbFont10
        '
        Me.cbFont10.CheckOnClick = True
        Me.cbFont10.Name = "cbFont10"
        Me.cbFont10.Size = New System.Drawing.Size(92, 22)
        Me.cbFont10.Text = "10"
        '
        'cbFont11
        '
        Me.cbFont11.CheckOnClick = True
        Me.cbFont11.Name = "cbFont11"
        Me.cbFont11.Size = New System.Drawing.Size(92, 22)
        Me.cbFont11.Text = "11"
        '
        'cbFont12
        '
        Me.cbFont12.CheckOnClick = True
        Me.cbFont12.Name = "cbFont12"
        Me.cbFont12.Size = New System.Drawing.Size(92, 22)
        Me.cbFont12.Text = "12"
        '
        'cbFont13
        '
        Me.cbFont13.CheckOnClick = True
        Me.cbFont13.Name = "cbFont13"
        Me.cbFont13.Size = New System.Drawing.Size(92, 22)
        Me.cbFont13.Text = "13"
        '
        'cbFont14
        '
        Me.cbFont14.CheckOnClick = True
        Me.cbFont14.Name = "cbFont14"
        Me.cbFont14.Size = New System.Drawing.Size(92, 22)
        Me.cbFont14.Text = "14"
        '
        'cbFont15
        '
        Me.cbFont15.CheckOnClick = True
        Me.cbFont15.Name = "cbFont15"
        Me.cbFont15.Size = New System.Drawing.Size(92, 22)
        Me.cbFont15.Text = "15"
        '
        'cbFont16
        '
        Me.cbFont16.CheckOnClick = True
        Me.cbFont16.Name = "cbFont16"
        Me.cbFont16.Size = New System.Drawing.Size(92, 22)
        Me.cbFont16.Text = "16"
        '
        'ToolStripSplitButton3
        '
        Me.ToolStripSplitButton3.BackColor = System.Drawing.Color.Silver
        Me.ToolStripSplitButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBlue1, Me.btnYellow1, Me.btnGreen1, Me.btnBrown1, Me.btnRed1, Me.btnOrange1, Me.btnBlack1})
        Me.ToolStripSplitButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitButton3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSplitButton3.Image = CType(resources.GetObject("ToolStripSplitButton3.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton3.Name = "ToolStripSplitButton3"
        Me.ToolStripSplitButton3.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripSplitButton3.Text = "Color"
        '
        'btnBlue1
        '
        Me.btnBlue1.CheckOnClick = True
        Me.btnBlue1.Name = "btnBlue1"
        Me.btnBlue1.Size = New System.Drawing.Size(119, 22)
        Me.btnBlue1.Text = "Blue"
        '
        'btnYellow1
        '
        Me.btnYellow1.CheckOnClick = True
        Me.btnYellow1.Name = "btnYellow1"
        Me.btnYellow1.Size = New System.Drawing.Size(119, 22)
        Me.btnYellow1.Text = "Yellow"
        '
        'btnGreen1
        '
        Me.btnGreen1.CheckOnClick = True
        Me.btnGreen1.Name = "btnGreen1"
        Me.btnGreen1.Size = New System.Drawing.Size(119, 22)
        Me.btnGreen1.Text = "Green"
        '
        'btnBrown1
        '
        Me.btnBrown1.CheckOnClick = True
        Me.btnBrown1.Name = "btnBrown1"
        Me.btnBrown1.Size = New System.Drawing.Size(119, 22)
        Me.btnBrown1.Text = "Brown"
        '
        'btnRed1
        '
        Me.btnRed1.CheckOnClick = True
        Me.btnRed1.Name = "btnRed1"
        Me.btnRed1.Size = New System.Drawing.Size(119, 22)
        Me.btnRed1.Text = "Red"
        '
        'btnOrange1
        '
        Me.btnOrange1.CheckOnClick = True
        Me.btnOrange1.Name = "btnOrange1"
        Me.btnOrange1.Size = New System.Drawing.Size(119, 22)
        Me.btnOrange1.Text = "Orange"
        '
        'btnBlack1
        '
        Me.btnBlack1.Name = "btnBlack1"
        Me.btnBlack1.Size = New System.Drawing.Size(119, 22)
        Me.btnBlack1.Text = "Black"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.tsHeaderB)
        Me.Panel4.Location = New System.Drawing.Point(-1, 108)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(286, 27)
        Me.Panel4.TabIndex = 72
        '
        'tsHeaderB
        '
        Me.tsHeaderB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBoldB, Me.ToolStripSeparator3, Me.btnItalicB, Me.ToolStripSeparator4, Me.btnUnderLineB, Me.ToolStripSeparator8, Me.ToolStripSplitButton1, Me.ToolStripSplitButton4})
        Me.tsHeaderB.Location = New System.Drawing.Point(0, 0)
        Me.tsHeaderB.Name = "tsHeaderB"
        Me.tsHeaderB.Size = New System.Drawing.Size(286, 25)
        Me.tsHeaderB.TabIndex = 79
        Me.tsHeaderB.Text = "ToolStrip1"
        '
        'btnBoldB
        '
        Me.btnBoldB.CheckOnClick = True
        Me.btnBoldB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBoldB.ForeColor = System.Drawing.Color.White
        Me.btnBoldB.Image = CType(resources.GetObject("btnBoldB.Image"), System.Drawing.Image)
        Me.btnBoldB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBoldB.Name = "btnBoldB"
        Me.btnBoldB.Size = New System.Drawing.Size(23, 22)
        Me.btnBoldB.Text = "Bold"
        Me.btnBoldB.ToolTipText = "Bold"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnItalicB
        '
        Me.btnItalicB.CheckOnClick = True
        Me.btnItalicB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnItalicB.ForeColor = System.Drawing.Color.White
        Me.btnItalicB.Image = CType(resources.GetObject("btnItalicB.Image"), System.Drawing.Image)
        Me.btnItalicB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnItalicB.Name = "btnItalicB"
        Me.btnItalicB.Size = New System.Drawing.Size(23, 22)
        Me.btnItalicB.Text = "Italic"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnUnderLineB
        '
        Me.btnUnderLineB.CheckOnClick = True
        Me.btnUnderLineB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUnderLineB.ForeColor = System.Drawing.Color.White
        Me.btnUnderLineB.Image = CType(resources.GetObject("btnUnderLineB.Image"), System.Drawing.Image)
        Me.btnUnderLineB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnderLineB.Name = "btnUnderLineB"
        Me.btnUnderLineB.Size = New System.Drawing.Size(23, 22)
        Me.btnUnderLineB.Text = "Underline"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.BackColor = System.Drawing.Color.Silver
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cbFont82, Me.cbFOnt92, Me.cbFont102, Me.cbFOnt112, Me.cbFOnt122, Me.cbFont132, Me.cbFont142, Me.cbFont152, Me.cbFont162})
        Me.ToolStripSplitButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitButton1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(47, 22)
        Me.ToolStripSplitButton1.Text = "Size"
        '
        'cbFont82
        '
        Me.cbFont82.CheckOnClick = True
        Me.cbFont82.Name = "cbFont82"
        Me.cbFont82.Size = New System.Drawing.Size(92, 22)
        Me.cbFont82.Text = "8"
        '
        'cbFOnt92
        '
        Me.cbFOnt92.CheckOnClick = True
        Me.cbFOnt92.Name = "cbFOnt92"
        Me.cbFOnt92.Size = New System.Drawing.Size(92, 22)
        Me.cbFOnt92.Text = "9"
        '
        'cbFont102
        '
        Me.cbFont102.CheckOnClick = True
        Me.cbFont102.Name = "cbFont102"
        Me.cbFont102.Size = New System.Drawing.Size(92, 22)
        Me.cbFont102.Text = "10"
        '
        'cbFOnt112
        '
        Me.cbFOnt112.CheckOnClick = True
        Me.cbFOnt112.Name = "cbFOnt112"
        Me.cbFOnt112.Size = New System.Drawing.Size(92, 22)
        Me.cbFOnt112.Text = "11"
        '
        'cbFOnt122
        '
        Me.cbFOnt122.CheckOnClick = True
        Me.cbFOnt122.Name = "cbFOnt122"
        Me.cbFOnt122.Size = New System.Drawing.Size(92, 22)
        Me.cbFOnt122.Text = "12"
        '
        'cbFont132
        '
        Me.cbFont132.CheckOnClick = True
        Me.cbFont132.Name = "cbFont132"
        Me.cbFont132.Size = New System.Drawing.Size(92, 22)
        Me.cbFont132.Text = "13"
        '
        'cbFont142
        '
        Me.cbFont142.CheckOnClick = True
        Me.cbFont142.Name = "cbFont142"
        Me.cbFont142.Size = New System.Drawing.Size(92, 22)
        Me.cbFont142.Text = "14"
        '
        'cbFont152
        '
        Me.cbFont152.CheckOnClick = True
        Me.cbFont152.Name = "cbFont152"
        Me.cbFont152.Size = New System.Drawing.Size(92, 22)
        Me.cbFont152.Text = "15"
        '
        'cbFont162
        '
        Me.cbFont162.CheckOnClick = True
        Me.cbFont162.Name = "cbFont162"
        Me.cbFont162.Size = New System.Drawing.Size(92, 22)
        Me.cbFont162.Text = "16"
        '
        'ToolStripSplitButton4
        '
        Me.ToolStripSplitButton4.BackColor = System.Drawing.Color.Silver
        Me.ToolStripSplitButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBlue2, Me.btnYellow2, Me.btnGreen2, Me.btnBrown2, Me.btnRed2, Me.btnOrange2, Me.btnBlack2})
        Me.ToolStripSplitButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitButton4.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSplitButton4.Image = CType(resources.GetObject("ToolStripSplitButton4.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton4.Name = "ToolStripSplitButton4"
        Me.ToolStripSplitButton4.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripSplitButton4.Text = "Color"
        '
        'btnBlue2
        '
        Me.btnBlue2.CheckOnClick = True
        Me.btnBlue2.Name = "btnBlue2"
        Me.btnBlue2.Size = New System.Drawing.Size(119, 22)
        Me.btnBlue2.Text = "Blue"
        '
        'btnYellow2
        '
        Me.btnYellow2.CheckOnClick = True
        Me.btnYellow2.Name = "btnYellow2"
        Me.btnYellow2.Size = New System.Drawing.Size(119, 22)
        Me.btnYellow2.Text = "Yellow"
        '
        'btnGreen2
        '
        Me.btnGreen2.CheckOnClick = True
        Me.btnGreen2.Name = "btnGreen2"
        Me.btnGreen2.Size = New System.Drawing.Size(119, 22)
        Me.btnGreen2.Text = "Green"
        '
        'btnBrown2
        '
        Me.btnBrown2.CheckOnClick = True
        Me.btnBrown2.Name = "btnBrown2"
        Me.btnBrown2.Size = New System.Drawing.Size(119, 22)
        Me.btnBrown2.Text = "Brown"
        '
        'btnRed2
        '
        Me.btnRed2.CheckOnClick = True
        Me.btnRed2.Name = "btnRed2"
        Me.btnRed2.Size = New System.Drawing.Size(119, 22)
        Me.btnRed2.Text = "Red"
        '
        'btnOrange2
        '
        Me.btnOrange2.CheckOnClick = True
        Me.btnOrange2.Name = "btnOrange2"
        Me.btnOrange2.Size = New System.Drawing.Size(119, 22)
        Me.btnOrange2.Text = "Orange"
        '
        'btnBlack2
        '
        Me.btnBlack2.Name = "btnBlack2"
        Me.btnBlack2.Size = New System.Drawing.Size(119, 22)
        Me.btnBlack2.Text = "Black"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.tsHeaderC)
        Me.Panel5.Location = New System.Drawing.Point(0, 338)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(285, 35)
        Me.Panel5.TabIndex = 72
        '
        'tsHeaderC
        '
        Me.tsHeaderC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnboldc, Me.ToolStripSeparator5, Me.btnItalicC, Me.ToolStripSeparator6, Me.btnUnderLineC, Me.ToolStripSplitButton2, Me.ToolStripSplitButton5})
        Me.tsHeaderC.Location = New System.Drawing.Point(0, 0)
        Me.tsHeaderC.Name = "tsHeaderC"
        Me.tsHeaderC.Size = New System.Drawing.Size(285, 25)
        Me.tsHeaderC.TabIndex = 83
        Me.tsHeaderC.Text = "ToolStrip1"
        '
        'btnboldc
        '
        Me.btnboldc.CheckOnClick = True
        Me.btnboldc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnboldc.ForeColor = System.Drawing.Color.White
        Me.btnboldc.Image = CType(resources.GetObject("btnboldc.Image"), System.Drawing.Image)
        Me.btnboldc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnboldc.Name = "btnboldc"
        Me.btnboldc.Size = New System.Drawing.Size(23, 22)
        Me.btnboldc.Text = "Bold"
        Me.btnboldc.ToolTipText = "Bold"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btnItalicC
        '
        Me.btnItalicC.CheckOnClick = True
        Me.btnItalicC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnItalicC.ForeColor = System.Drawing.Color.White
        Me.btnItalicC.Image = CType(resources.GetObject("btnItalicC.Image"), System.Drawing.Image)
        Me.btnItalicC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnItalicC.Name = "btnItalicC"
        Me.btnItalicC.Size = New System.Drawing.Size(23, 22)
        Me.btnItalicC.Text = "Italic"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btnUnderLineC
        '
        Me.btnUnderLineC.CheckOnClick = True
        Me.btnUnderLineC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUnderLineC.ForeColor = System.Drawing.Color.White
        Me.btnUnderLineC.Image = CType(resources.GetObject("btnUnderLineC.Image"), System.Drawing.Image)
        Me.btnUnderLineC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUnderLineC.Name = "btnUnderLineC"
        Me.btnUnderLineC.Size = New System.Drawing.Size(23, 22)
        Me.btnUnderLineC.Text = "Underline"
        '
        'ToolStripSplitButton2
        '
        Me.ToolStripSplitButton2.BackColor = System.Drawing.Color.Silver
        Me.ToolStripSplitButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cbFont83, Me.cbFont93, Me.cbFont103, Me.cbFont113, Me.cbFont123, Me.cbFont133, Me.cbFont143, Me.cbFont153, Me.cbFont163})
        Me.ToolStripSplitButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitButton2.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSplitButton2.Image = CType(resources.GetObject("ToolStripSplitButton2.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton2.Name = "ToolStripSplitButton2"
        Me.ToolStripSplitButton2.Size = New System.Drawing.Size(47, 22)
        Me.ToolStripSplitButton2.Text = "Size"
        '
        'cbFont83
        '
        Me.cbFont83.CheckOnClick = True
        Me.cbFont83.Name = "cbFont83"
        Me.cbFont83.Size = New System.Drawing.Size(92, 22)
        Me.cbFont83.Text = "8"
        '
        'cbFont93
        '
        Me.cbFont93.CheckOnClick = True
        Me.cbFont93.Name = "cbFont93"
        Me.cbFont93.Size = New System.Drawing.Size(92, 22)
        Me.cbFont93.Text = "9"
        '
        'cbFont103
        '
        Me.cbFont103.CheckOnClick = True
        Me.cbFont103.Name = "cbFont103"
        Me.cbFont103.Size = New System.Drawing.Size(92, 22)
        Me.cbFont103.Text = "10"
        '
        'cbFont113
        '
        Me.cbFont113.CheckOnClick = True
        Me.cbFont113.Name = "cbFont113"
        Me.cbFont113.Size = New System.Drawing.Size(92, 22)
        Me.cbFont113.Text = "11"
        '
        'cbFont123
        '
        Me.cbFont123.CheckOnClick = True
        Me.cbFont123.Name = "cbFont123"
        Me.cbFont123.Size = New System.Drawing.Size(92, 22)
        Me.cbFont123.Text = "12"
        '
        'cbFont133
        '
        Me.cbFont133.CheckOnClick = True
        Me.cbFont133.Name = "cbFont133"
        Me.cbFont133.Size = New System.Drawing.Size(92, 22)
        Me.cbFont133.Text = "13"
        '
        'cbFont143
        '
        Me.cbFont143.CheckOnClick = True
        Me.cbFont143.Name = "cbFont143"
        Me.cbFont143.Size = New System.Drawing.Size(92, 22)
        Me.cbFont143.Text = "14"
        '
        'cbFont153
        '
        Me.cbFont153.CheckOnClick = True
        Me.cbFont153.Name = "cbFont153"
        Me.cbFont153.Size = New System.Drawing.Size(92, 22)
        Me.cbFont153.Text = "15"
        '
        'cbFont163
        '
        Me.cbFont163.CheckOnClick = True
        Me.cbFont163.Name = "cbFont163"
        Me.cbFont163.Size = New System.Drawing.Size(92, 22)
        Me.cbFont163.Text = "16"
        '
        'ToolStripSplitButton5
        '
        Me.ToolStripSplitButton5.BackColor = System.Drawing.Color.Silver
        Me.ToolStripSplitButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBlue3, Me.btnYellow3, Me.btnGreen3, Me.btnBrown3, Me.btnred3, Me.btnOrange3, Me.btnBlack3})
        Me.ToolStripSplitButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitButton5.ForeColor = System.Drawing.Color.Black
        Me.ToolStripSplitButton5.Image = CType(resources.GetObject("ToolStripSplitButton5.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton5.Name = "ToolStripSplitButton5"
        Me.ToolStripSplitButton5.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripSplitButton5.Text = "Color"
        '
        'btnBlue3
        '
        Me.btnBlue3.CheckOnClick = True
        Me.btnBlue3.Name = "btnBlue3"
        Me.btnBlue3.Size = New System.Drawing.Size(119, 22)
        Me.btnBlue3.Text = "Blue"
        '
        'btnYellow3
        '
        Me.btnYellow3.CheckOnClick = True
        Me.btnYellow3.Name = "btnYellow3"
        Me.btnYellow3.Size = New System.Drawing.Size(119, 22)
        Me.btnYellow3.Text = "Yellow"
        '
        'btnGreen3
        '
        Me.btnGreen3.CheckOnClick = True
        Me.btnGreen3.Name = "btnGreen3"
        Me.btnGreen3.Size = New System.Drawing.Size(119, 22)
        Me.btnGreen3.Text = "Green"
        '
        'btnBrown3
        '
        Me.btnBrown3.CheckOnClick = True
        Me.btnBrown3.Name = "btnBrown3"
        Me.btnBrown3.Size = New System.Drawing.Size(119, 22)
        Me.btnBrown3.Text = "Brown"
        '
        'btnred3
        '
        Me.btnred3.CheckOnClick = True
        Me.btnred3.Name = "btnred3"
        Me.btnred3.Size = New System.Drawing.Size(119, 22)
        Me.btnred3.Text = "Red"
        '
        'btnOrange3
        '
        Me.btnOrange3.CheckOnClick = True
        Me.btnOrange3.Name = "btnOrange3"
        Me.btnOrange3.Size = New System.Drawing.Size(119, 22)
        Me.btnOrange3.Text = "Orange"
        '
        'btnBlack3
        '
        Me.btnBlack3.Name = "btnBlack3"
        Me.btnBlack3.Size = New System.Drawing.Size(119, 22)
        Me.btnBlack3.Text = "Black"
        '
        'txtHeaderA
        '
        Me.txtHeaderA.AutoWordSelection = True
        Me.txtHeaderA.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtHeaderA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderA.Location = New System.Drawing.Point(1, 44)
        Me.txtHeaderA.MaxLength = 4000
        Me.txtHeaderA.Name = "txtHeaderA"
        Me.txtHeaderA.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtHeaderA.ShowSelectionMargin = True
        Me.txtHeaderA.Size = New System.Drawing.Size(285, 61)
        Me.txtHeaderA.TabIndex = 69
        Me.txtHeaderA.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(117, 92)
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.Size = New System.Drawing.Size(116, 22)
        Me.mnuCut.Text = "Cut"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(116, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(116, 22)
        Me.mnuPaste.Text = "Paste"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(116, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'lblSectionB
        '
        Me.lblSectionB.BackColor = System.Drawing.Color.Blue
        Me.lblSectionB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectionB.ForeColor = System.Drawing.Color.White
        Me.lblSectionB.Location = New System.Drawing.Point(1, 133)
        Me.lblSectionB.Name = "lblSectionB"
        Me.lblSectionB.Size = New System.Drawing.Size(281, 23)
        Me.lblSectionB.TabIndex = 65
        Me.lblSectionB.Text = "Section B"
        '
        'lblSectionA
        '
        Me.lblSectionA.BackColor = System.Drawing.Color.Blue
        Me.lblSectionA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectionA.ForeColor = System.Drawing.Color.White
        Me.lblSectionA.Location = New System.Drawing.Point(1, 25)
        Me.lblSectionA.Name = "lblSectionA"
        Me.lblSectionA.Size = New System.Drawing.Size(293, 20)
        Me.lblSectionA.TabIndex = 64
        Me.lblSectionA.Text = "Section A"
        '
        'btnNoForward
        '
        Me.btnNoForward.ColorAngle = 45
        Me.btnNoForward.EndColor = System.Drawing.Color.Blue
        Me.btnNoForward.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnNoForward.ForeColor = System.Drawing.Color.White
        Me.btnNoForward.height = 35
        Me.btnNoForward.Location = New System.Drawing.Point(142, 167)
        Me.btnNoForward.Name = "btnNoForward"
        Me.btnNoForward.ShowFocus = True
        Me.btnNoForward.Size = New System.Drawing.Size(94, 35)
        Me.btnNoForward.StartColor = System.Drawing.Color.Magenta
        Me.btnNoForward.TabIndex = 97
        Me.btnNoForward.text = "No Forward"
        Me.btnNoForward.width = 94
        '
        'btnConfirmReceipt
        '
        Me.btnConfirmReceipt.ColorAngle = 45
        Me.btnConfirmReceipt.EndColor = System.Drawing.Color.Blue
        Me.btnConfirmReceipt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnConfirmReceipt.ForeColor = System.Drawing.Color.White
        Me.btnConfirmReceipt.height = 35
        Me.btnConfirmReceipt.Location = New System.Drawing.Point(142, 3)
        Me.btnConfirmReceipt.Name = "btnConfirmReceipt"
        Me.btnConfirmReceipt.ShowFocus = True
        Me.btnConfirmReceipt.Size = New System.Drawing.Size(94, 35)
        Me.btnConfirmReceipt.StartColor = System.Drawing.Color.Magenta
        Me.btnConfirmReceipt.TabIndex = 96
        Me.btnConfirmReceipt.text = "Receipt"
        Me.btnConfirmReceipt.width = 94
        '
        'btnADWarning
        '
        Me.btnADWarning.ColorAngle = 45
        Me.btnADWarning.EndColor = System.Drawing.Color.Blue
        Me.btnADWarning.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnADWarning.ForeColor = System.Drawing.Color.White
        Me.btnADWarning.height = 35
        Me.btnADWarning.Location = New System.Drawing.Point(142, 126)
        Me.btnADWarning.Name = "btnADWarning"
        Me.btnADWarning.ShowFocus = True
        Me.btnADWarning.Size = New System.Drawing.Size(94, 35)
        Me.btnADWarning.StartColor = System.Drawing.Color.Magenta
        Me.btnADWarning.TabIndex = 93
        Me.btnADWarning.text = "A-D Warning"
        Me.btnADWarning.width = 94
        '
        'btnNoPhoto
        '
        Me.btnNoPhoto.ColorAngle = 45
        Me.btnNoPhoto.EndColor = System.Drawing.Color.Blue
        Me.btnNoPhoto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnNoPhoto.ForeColor = System.Drawing.Color.White
        Me.btnNoPhoto.height = 35
        Me.btnNoPhoto.Location = New System.Drawing.Point(142, 85)
        Me.btnNoPhoto.Name = "btnNoPhoto"
        Me.btnNoPhoto.ShowFocus = True
        Me.btnNoPhoto.Size = New System.Drawing.Size(94, 35)
        Me.btnNoPhoto.StartColor = System.Drawing.Color.Magenta
        Me.btnNoPhoto.TabIndex = 92
        Me.btnNoPhoto.text = "No Photo"
        Me.btnNoPhoto.width = 94
        '
        'btnPostDestruct
        '
        Me.btnPostDestruct.ColorAngle = 45
        Me.btnPostDestruct.EndColor = System.Drawing.Color.Blue
        Me.btnPostDestruct.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnPostDestruct.ForeColor = System.Drawing.Color.White
        Me.btnPostDestruct.height = 35
        Me.btnPostDestruct.Location = New System.Drawing.Point(142, 44)
        Me.btnPostDestruct.Name = "btnPostDestruct"
        Me.btnPostDestruct.ShowFocus = True
        Me.btnPostDestruct.Size = New System.Drawing.Size(94, 35)
        Me.btnPostDestruct.StartColor = System.Drawing.Color.Magenta
        Me.btnPostDestruct.TabIndex = 91
        Me.btnPostDestruct.text = "Auto Destruct"
        Me.btnPostDestruct.width = 94
        '
        'btnDODDelete
        '
        Me.btnDODDelete.ColorAngle = 45
        Me.btnDODDelete.EndColor = System.Drawing.Color.Blue
        Me.btnDODDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnDODDelete.ForeColor = System.Drawing.Color.White
        Me.btnDODDelete.height = 35
        Me.btnDODDelete.Location = New System.Drawing.Point(142, 205)
        Me.btnDODDelete.Name = "btnDODDelete"
        Me.btnDODDelete.ShowFocus = True
        Me.btnDODDelete.Size = New System.Drawing.Size(94, 35)
        Me.btnDODDelete.StartColor = System.Drawing.Color.Magenta
        Me.btnDODDelete.TabIndex = 88
        Me.btnDODDelete.text = "DOD Delete"
        Me.btnDODDelete.width = 94
        '
        'btnAttach
        '
        Me.btnAttach.ColorAngle = 45
        Me.btnAttach.EndColor = System.Drawing.Color.Blue
        Me.btnAttach.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnAttach.ForeColor = System.Drawing.Color.White
        Me.btnAttach.height = 35
        Me.btnAttach.Location = New System.Drawing.Point(20, 208)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.ShowFocus = True
        Me.btnAttach.Size = New System.Drawing.Size(94, 35)
        Me.btnAttach.StartColor = System.Drawing.Color.Magenta
        Me.btnAttach.TabIndex = 87
        Me.btnAttach.text = "Attach File"
        Me.btnAttach.width = 94
        '
        'btnViewOnceAttachment
        '
        Me.btnViewOnceAttachment.ColorAngle = 45
        Me.btnViewOnceAttachment.EndColor = System.Drawing.Color.Blue
        Me.btnViewOnceAttachment.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnViewOnceAttachment.ForeColor = System.Drawing.Color.White
        Me.btnViewOnceAttachment.height = 35
        Me.btnViewOnceAttachment.Location = New System.Drawing.Point(20, 167)
        Me.btnViewOnceAttachment.Name = "btnViewOnceAttachment"
        Me.btnViewOnceAttachment.ShowFocus = True
        Me.btnViewOnceAttachment.Size = New System.Drawing.Size(94, 35)
        Me.btnViewOnceAttachment.StartColor = System.Drawing.Color.Magenta
        Me.btnViewOnceAttachment.TabIndex = 86
        Me.btnViewOnceAttachment.text = "View Once Attach"
        Me.btnViewOnceAttachment.width = 94
        '
        'btnReadOnceC
        '
        Me.btnReadOnceC.ColorAngle = 45
        Me.btnReadOnceC.EndColor = System.Drawing.Color.Blue
        Me.btnReadOnceC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnReadOnceC.ForeColor = System.Drawing.Color.White
        Me.btnReadOnceC.height = 35
        Me.btnReadOnceC.Location = New System.Drawing.Point(20, 126)
        Me.btnReadOnceC.Name = "btnReadOnceC"
        Me.btnReadOnceC.ShowFocus = True
        Me.btnReadOnceC.Size = New System.Drawing.Size(94, 35)
        Me.btnReadOnceC.StartColor = System.Drawing.Color.Magenta
        Me.btnReadOnceC.TabIndex = 85
        Me.btnReadOnceC.text = "Read Once C"
        Me.btnReadOnceC.width = 94
        '
        'PanelButtons
        '
        Me.PanelButtons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelButtons.Controls.Add(Me.btnNoForward)
        Me.PanelButtons.Controls.Add(Me.btnConfirmReceipt)
        Me.PanelButtons.Controls.Add(Me.btnADWarning)
        Me.PanelButtons.Controls.Add(Me.btnNoPhoto)
        Me.PanelButtons.Controls.Add(Me.btnPostDestruct)
        Me.PanelButtons.Controls.Add(Me.btnDODDelete)
        Me.PanelButtons.Controls.Add(Me.btnAttach)
        Me.PanelButtons.Controls.Add(Me.btnViewOnceAttachment)
        Me.PanelButtons.Controls.Add(Me.btnReadOnceC)
        Me.PanelButtons.Controls.Add(Me.btnReadOnceB)
        Me.PanelButtons.Controls.Add(Me.btnReadOnceA)
        Me.PanelButtons.Controls.Add(Me.btn128)
        Me.PanelButtons.Controls.Add(Me.cbTimer)
        Me.PanelButtons.Controls.Add(Me.txtDecrypt)
        Me.PanelButtons.Controls.Add(Me.lblMsgTimer)
        Me.PanelButtons.Controls.Add(Me.lblDecrypt)
        Me.PanelButtons.Controls.Add(Me.cbAttach)
        Me.PanelButtons.Controls.Add(Me.cbViewOnce)
        Me.PanelButtons.Controls.Add(Me.cbReadOnceC)
        Me.PanelButtons.Controls.Add(Me.cbReadOnceB)
        Me.PanelButtons.Controls.Add(Me.cbReadOnceA)
        Me.PanelButtons.Controls.Add(Me.cb128)
        Me.PanelButtons.Controls.Add(Me.cbAdWarning)
        Me.PanelButtons.Controls.Add(Me.cbNoPhoto)
        Me.PanelButtons.Controls.Add(Me.cbPostDestruct)
        Me.PanelButtons.Controls.Add(Me.cbDODDeletion)
        Me.PanelButtons.Controls.Add(Me.cbNoForward)
        Me.PanelButtons.Controls.Add(Me.cbConfirmReceipt)
        Me.PanelButtons.Controls.Add(Me.PictureBox2)
        Me.PanelButtons.Location = New System.Drawing.Point(11, 200)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(251, 412)
        Me.PanelButtons.TabIndex = 73
        '
        'btnReadOnceB
        '
        Me.btnReadOnceB.ColorAngle = 45
        Me.btnReadOnceB.EndColor = System.Drawing.Color.Blue
        Me.btnReadOnceB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnReadOnceB.ForeColor = System.Drawing.Color.White
        Me.btnReadOnceB.height = 35
        Me.btnReadOnceB.Location = New System.Drawing.Point(20, 85)
        Me.btnReadOnceB.Name = "btnReadOnceB"
        Me.btnReadOnceB.ShowFocus = True
        Me.btnReadOnceB.Size = New System.Drawing.Size(94, 35)
        Me.btnReadOnceB.StartColor = System.Drawing.Color.Magenta
        Me.btnReadOnceB.TabIndex = 84
        Me.btnReadOnceB.text = "Read Once B"
        Me.btnReadOnceB.width = 94
        '
        'btnReadOnceA
        '
        Me.btnReadOnceA.ColorAngle = 45
        Me.btnReadOnceA.EndColor = System.Drawing.Color.Blue
        Me.btnReadOnceA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnReadOnceA.ForeColor = System.Drawing.Color.White
        Me.btnReadOnceA.height = 35
        Me.btnReadOnceA.Location = New System.Drawing.Point(20, 44)
        Me.btnReadOnceA.Name = "btnReadOnceA"
        Me.btnReadOnceA.ShowFocus = True
        Me.btnReadOnceA.Size = New System.Drawing.Size(94, 35)
        Me.btnReadOnceA.StartColor = System.Drawing.Color.Magenta
        Me.btnReadOnceA.TabIndex = 83
        Me.btnReadOnceA.text = "Read Once A"
        Me.btnReadOnceA.width = 94
        '
        'btn128
        '
        Me.btn128.ColorAngle = 45
        Me.btn128.EndColor = System.Drawing.Color.Blue
        Me.btn128.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn128.ForeColor = System.Drawing.Color.White
        Me.btn128.height = 35
        Me.btn128.Location = New System.Drawing.Point(20, 3)
        Me.btn128.Name = "btn128"
        Me.btn128.ShowFocus = True
        Me.btn128.Size = New System.Drawing.Size(94, 35)
        Me.btn128.StartColor = System.Drawing.Color.Magenta
        Me.btn128.TabIndex = 82
        Me.btn128.text = "128 Encrypt"
        Me.btn128.width = 94
        '
        'cbTimer
        '
        Me.cbTimer.FormattingEnabled = True
        Me.cbTimer.Location = New System.Drawing.Point(151, 376)
        Me.cbTimer.Name = "cbTimer"
        Me.cbTimer.Size = New System.Drawing.Size(93, 21)
        Me.cbTimer.TabIndex = 81
        Me.cbTimer.Visible = False
        '
        'txtDecrypt
        '
        Me.txtDecrypt.AcceptsReturn = True
        Me.txtDecrypt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDecrypt.Location = New System.Drawing.Point(151, 246)
        Me.txtDecrypt.MaxLength = 8
        Me.txtDecrypt.Name = "txtDecrypt"
        Me.txtDecrypt.Size = New System.Drawing.Size(93, 20)
        Me.txtDecrypt.TabIndex = 80
        Me.txtDecrypt.Visible = False
        '
        'lblMsgTimer
        '
        Me.lblMsgTimer.BackColor = System.Drawing.Color.Blue
        Me.lblMsgTimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgTimer.ForeColor = System.Drawing.Color.White
        Me.lblMsgTimer.Location = New System.Drawing.Point(4, 375)
        Me.lblMsgTimer.Name = "lblMsgTimer"
        Me.lblMsgTimer.Size = New System.Drawing.Size(141, 23)
        Me.lblMsgTimer.TabIndex = 79
        Me.lblMsgTimer.Text = "Message Timer: "
        Me.lblMsgTimer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMsgTimer.Visible = False
        '
        'lblDecrypt
        '
        Me.lblDecrypt.BackColor = System.Drawing.Color.Blue
        Me.lblDecrypt.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDecrypt.ForeColor = System.Drawing.Color.White
        Me.lblDecrypt.Location = New System.Drawing.Point(5, 246)
        Me.lblDecrypt.Name = "lblDecrypt"
        Me.lblDecrypt.Size = New System.Drawing.Size(140, 23)
        Me.lblDecrypt.TabIndex = 78
        Me.lblDecrypt.Text = "Decrypt Key: (8 Chars)"
        Me.lblDecrypt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDecrypt.Visible = False
        '
        'cbAttach
        '
        Me.cbAttach.Enabled = False
        Me.cbAttach.Location = New System.Drawing.Point(0, 208)
        Me.cbAttach.Name = "cbAttach"
        Me.cbAttach.Size = New System.Drawing.Size(16, 32)
        Me.cbAttach.TabIndex = 77
        Me.cbAttach.Visible = False
        '
        'cbViewOnce
        '
        Me.cbViewOnce.Enabled = False
        Me.cbViewOnce.Location = New System.Drawing.Point(0, 171)
        Me.cbViewOnce.Name = "cbViewOnce"
        Me.cbViewOnce.Size = New System.Drawing.Size(16, 24)
        Me.cbViewOnce.TabIndex = 75
        Me.cbViewOnce.Visible = False
        '
        'cbReadOnceC
        '
        Me.cbReadOnceC.Enabled = False
        Me.cbReadOnceC.Location = New System.Drawing.Point(0, 130)
        Me.cbReadOnceC.Name = "cbReadOnceC"
        Me.cbReadOnceC.Size = New System.Drawing.Size(16, 24)
        Me.cbReadOnceC.TabIndex = 74
        Me.cbReadOnceC.Visible = False
        '
        'cbReadOnceB
        '
        Me.cbReadOnceB.Enabled = False
        Me.cbReadOnceB.Location = New System.Drawing.Point(0, 89)
        Me.cbReadOnceB.Name = "cbReadOnceB"
        Me.cbReadOnceB.Size = New System.Drawing.Size(16, 24)
        Me.cbReadOnceB.TabIndex = 73
        Me.cbReadOnceB.Visible = False
        '
        'cbReadOnceA
        '
        Me.cbReadOnceA.Enabled = False
        Me.cbReadOnceA.Location = New System.Drawing.Point(-1, 48)
        Me.cbReadOnceA.Name = "cbReadOnceA"
        Me.cbReadOnceA.Size = New System.Drawing.Size(16, 24)
        Me.cbReadOnceA.TabIndex = 72
        Me.cbReadOnceA.Visible = False
        '
        'cb128
        '
        Me.cb128.Enabled = False
        Me.cb128.Location = New System.Drawing.Point(0, 6)
        Me.cb128.Name = "cb128"
        Me.cb128.Size = New System.Drawing.Size(16, 32)
        Me.cb128.TabIndex = 71
        Me.cb128.Visible = False
        '
        'cbAdWarning
        '
        Me.cbAdWarning.Enabled = False
        Me.cbAdWarning.Location = New System.Drawing.Point(120, 126)
        Me.cbAdWarning.Name = "cbAdWarning"
        Me.cbAdWarning.Size = New System.Drawing.Size(16, 32)
        Me.cbAdWarning.TabIndex = 69
        Me.cbAdWarning.Visible = False
        '
        'cbNoPhoto
        '
        Me.cbNoPhoto.Enabled = False
        Me.cbNoPhoto.Location = New System.Drawing.Point(120, 85)
        Me.cbNoPhoto.Name = "cbNoPhoto"
        Me.cbNoPhoto.Size = New System.Drawing.Size(16, 32)
        Me.cbNoPhoto.TabIndex = 68
        Me.cbNoPhoto.Visible = False
        '
        'cbPostDestruct
        '
        Me.cbPostDestruct.Enabled = False
        Me.cbPostDestruct.Location = New System.Drawing.Point(121, 44)
        Me.cbPostDestruct.Name = "cbPostDestruct"
        Me.cbPostDestruct.Size = New System.Drawing.Size(16, 32)
        Me.cbPostDestruct.TabIndex = 67
        Me.cbPostDestruct.Visible = False
        '
        'cbDODDeletion
        '
        Me.cbDODDeletion.Enabled = False
        Me.cbDODDeletion.Location = New System.Drawing.Point(120, 208)
        Me.cbDODDeletion.Name = "cbDODDeletion"
        Me.cbDODDeletion.Size = New System.Drawing.Size(16, 32)
        Me.cbDODDeletion.TabIndex = 64
        Me.cbDODDeletion.Visible = False
        '
        'cbNoForward
        '
        Me.cbNoForward.Enabled = False
        Me.cbNoForward.Location = New System.Drawing.Point(120, 169)
        Me.cbNoForward.Name = "cbNoForward"
        Me.cbNoForward.Size = New System.Drawing.Size(16, 32)
        Me.cbNoForward.TabIndex = 63
        Me.cbNoForward.Visible = False
        '
        'cbConfirmReceipt
        '
        Me.cbConfirmReceipt.Enabled = False
        Me.cbConfirmReceipt.Location = New System.Drawing.Point(120, 6)
        Me.cbConfirmReceipt.Name = "cbConfirmReceipt"
        Me.cbConfirmReceipt.Size = New System.Drawing.Size(16, 32)
        Me.cbConfirmReceipt.TabIndex = 61
        Me.cbConfirmReceipt.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(144, -23)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(187, 25)
        Me.PictureBox2.TabIndex = 62
        Me.PictureBox2.TabStop = False
        '
        'OFDAttach
        '
        Me.OFDAttach.Multiselect = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.lstSendTo)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Location = New System.Drawing.Point(561, 161)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(420, 119)
        Me.Panel2.TabIndex = 74
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Blue
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(55, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(320, 21)
        Me.Label19.TabIndex = 74
        Me.Label19.Text = "Internal Recipients"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstSendTo
        '
        Me.lstSendTo.BackColor = System.Drawing.Color.Silver
        Me.lstSendTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSendTo.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSendTo.ForeColor = System.Drawing.Color.White
        Me.lstSendTo.ItemHeight = 16
        Me.lstSendTo.Location = New System.Drawing.Point(-4, 24)
        Me.lstSendTo.Name = "lstSendTo"
        Me.lstSendTo.Size = New System.Drawing.Size(419, 66)
        Me.lstSendTo.TabIndex = 72
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Blue
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(55, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(320, 23)
        Me.Label8.TabIndex = 73
        Me.Label8.Text = "Double Click on Recipient to Remove From List"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tvFolders
        '
        Me.tvFolders.BackColor = System.Drawing.Color.Silver
        Me.tvFolders.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.999999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvFolders.ForeColor = System.Drawing.Color.White
        Me.tvFolders.Location = New System.Drawing.Point(4, 73)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.Size = New System.Drawing.Size(262, 121)
        Me.tvFolders.TabIndex = 75
        '
        'btnAddFolder
        '
        Me.btnAddFolder.BackColor = System.Drawing.Color.Blue
        Me.btnAddFolder.ForeColor = System.Drawing.Color.White
        Me.btnAddFolder.Location = New System.Drawing.Point(11, 12)
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(115, 23)
        Me.btnAddFolder.TabIndex = 76
        Me.btnAddFolder.Text = "Add Folder"
        Me.btnAddFolder.UseVisualStyleBackColor = False
        '
        'btnRemoveSub
        '
        Me.btnRemoveSub.BackColor = System.Drawing.Color.Blue
        Me.btnRemoveSub.ForeColor = System.Drawing.Color.White
        Me.btnRemoveSub.Location = New System.Drawing.Point(147, 44)
        Me.btnRemoveSub.Name = "btnRemoveSub"
        Me.btnRemoveSub.Size = New System.Drawing.Size(115, 23)
        Me.btnRemoveSub.TabIndex = 77
        Me.btnRemoveSub.Text = "Remove Sub Folder"
        Me.btnRemoveSub.UseVisualStyleBackColor = False
        '
        'btnAddSub
        '
        Me.btnAddSub.BackColor = System.Drawing.Color.Blue
        Me.btnAddSub.ForeColor = System.Drawing.Color.White
        Me.btnAddSub.Location = New System.Drawing.Point(11, 44)
        Me.btnAddSub.Name = "btnAddSub"
        Me.btnAddSub.Size = New System.Drawing.Size(115, 23)
        Me.btnAddSub.TabIndex = 78
        Me.btnAddSub.Text = "Add Sub Folder"
        Me.btnAddSub.UseVisualStyleBackColor = False
        '
        'btnRemoveFolder
        '
        Me.btnRemoveFolder.BackColor = System.Drawing.Color.Blue
        Me.btnRemoveFolder.ForeColor = System.Drawing.Color.White
        Me.btnRemoveFolder.Location = New System.Drawing.Point(147, 12)
        Me.btnRemoveFolder.Name = "btnRemoveFolder"
        Me.btnRemoveFolder.Size = New System.Drawing.Size(115, 23)
        Me.btnRemoveFolder.TabIndex = 79
        Me.btnRemoveFolder.Text = "Remove Folder"
        Me.btnRemoveFolder.UseVisualStyleBackColor = False
        '
        'dgFolders
        '
        Me.dgFolders.DataMember = ""
        Me.dgFolders.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFolders.Location = New System.Drawing.Point(158, 667)
        Me.dgFolders.Name = "dgFolders"
        Me.dgFolders.Size = New System.Drawing.Size(82, 69)
        Me.dgFolders.TabIndex = 80
        Me.dgFolders.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.lblTotal)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.lblDrafts)
        Me.Panel3.Controls.Add(Me.lblOutbox)
        Me.Panel3.Controls.Add(Me.lblTerror)
        Me.Panel3.Controls.Add(Me.lblInbox)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.statusBar)
        Me.Panel3.Controls.Add(Me.Player1)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Location = New System.Drawing.Point(664, 489)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(256, 115)
        Me.Panel3.TabIndex = 81
        Me.Panel3.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(14, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 17)
        Me.Label11.TabIndex = 64
        Me.Label11.Text = "Outbox"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(14, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Terror Alert Level:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Black
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(132, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 16)
        Me.Label13.TabIndex = 72
        Me.Label13.Text = "SelbeRen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.Black
        Me.lblTotal.Location = New System.Drawing.Point(206, 24)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(32, 17)
        Me.lblTotal.TabIndex = 71
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(174, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 17)
        Me.Label14.TabIndex = 70
        Me.Label14.Text = "Total"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDrafts
        '
        Me.lblDrafts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrafts.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrafts.ForeColor = System.Drawing.Color.Black
        Me.lblDrafts.Location = New System.Drawing.Point(102, 72)
        Me.lblDrafts.Name = "lblDrafts"
        Me.lblDrafts.Size = New System.Drawing.Size(24, 17)
        Me.lblDrafts.TabIndex = 68
        Me.lblDrafts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOutbox
        '
        Me.lblOutbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOutbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutbox.ForeColor = System.Drawing.Color.Black
        Me.lblOutbox.Location = New System.Drawing.Point(102, 48)
        Me.lblOutbox.Name = "lblOutbox"
        Me.lblOutbox.Size = New System.Drawing.Size(24, 17)
        Me.lblOutbox.TabIndex = 67
        Me.lblOutbox.Text = "0"
        Me.lblOutbox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTerror
        '
        Me.lblTerror.BackColor = System.Drawing.Color.Red
        Me.lblTerror.Font = New System.Drawing.Font("Perpetua Titling MT", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTerror.Location = New System.Drawing.Point(100, 96)
        Me.lblTerror.Name = "lblTerror"
        Me.lblTerror.Size = New System.Drawing.Size(138, 16)
        Me.lblTerror.TabIndex = 61
        Me.lblTerror.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInbox
        '
        Me.lblInbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInbox.ForeColor = System.Drawing.Color.Black
        Me.lblInbox.Location = New System.Drawing.Point(142, 24)
        Me.lblInbox.Name = "lblInbox"
        Me.lblInbox.Size = New System.Drawing.Size(24, 16)
        Me.lblInbox.TabIndex = 66
        Me.lblInbox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(14, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 17)
        Me.Label15.TabIndex = 63
        Me.Label15.Text = "Drafts"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(100, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 17)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "New"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(14, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 17)
        Me.Label17.TabIndex = 65
        Me.Label17.Text = "Inbox"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'statusBar
        '
        Me.statusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.statusBar.Location = New System.Drawing.Point(0, 95)
        Me.statusBar.Name = "statusBar"
        Me.statusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statusBarPanelStatus, Me.statusBarPanelTransferMode})
        Me.statusBar.ShowPanels = True
        Me.statusBar.Size = New System.Drawing.Size(252, 16)
        Me.statusBar.TabIndex = 62
        Me.statusBar.Visible = False
        '
        'statusBarPanelStatus
        '
        Me.statusBarPanelStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.statusBarPanelStatus.Name = "statusBarPanelStatus"
        Me.statusBarPanelStatus.Width = 226
        '
        'statusBarPanelTransferMode
        '
        Me.statusBarPanelTransferMode.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.statusBarPanelTransferMode.Name = "statusBarPanelTransferMode"
        Me.statusBarPanelTransferMode.Width = 10
        '
        'Player1
        '
        Me.Player1.Enabled = True
        Me.Player1.Location = New System.Drawing.Point(134, 48)
        Me.Player1.Name = "Player1"
        Me.Player1.OcxState = CType(resources.GetObject("Player1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Player1.Size = New System.Drawing.Size(104, 96)
        Me.Player1.TabIndex = 74
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Desktop
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Yellow
        Me.Label18.Location = New System.Drawing.Point(14, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(224, 24)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "DORLAZA Status Screen"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'timerRefresh
        '
        Me.timerRefresh.Enabled = True
        Me.timerRefresh.Interval = 30000
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 30000
        '
        'timerCurrentTimeC
        '
        Me.timerCurrentTimeC.Interval = 1000
        '
        'timerCurrentTimeA
        '
        Me.timerCurrentTimeA.Interval = 1000
        '
        'TimerCurrentTimeB
        '
        Me.TimerCurrentTimeB.Interval = 1000
        '
        'TimerSeconds
        '
        Me.TimerSeconds.Interval = 1000
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label20)
        Me.Panel6.Controls.Add(Me.lstExternal)
        Me.Panel6.Controls.Add(Me.Label21)
        Me.Panel6.Location = New System.Drawing.Point(561, 290)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(420, 122)
        Me.Panel6.TabIndex = 82
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Blue
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(55, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(320, 18)
        Me.Label20.TabIndex = 74
        Me.Label20.Text = "External Recipients"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstExternal
        '
        Me.lstExternal.BackColor = System.Drawing.Color.Silver
        Me.lstExternal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstExternal.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstExternal.ForeColor = System.Drawing.Color.White
        Me.lstExternal.ItemHeight = 16
        Me.lstExternal.Location = New System.Drawing.Point(-2, 20)
        Me.lstExternal.Name = "lstExternal"
        Me.lstExternal.Size = New System.Drawing.Size(419, 66)
        Me.lstExternal.TabIndex = 72
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Blue
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(55, 89)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(320, 23)
        Me.Label21.TabIndex = 73
        Me.Label21.Text = "Double Click on Recipient to Remove From List"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExternal
        '
        Me.lblExternal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblExternal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExternal.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblExternal.Location = New System.Drawing.Point(0, 571)
        Me.lblExternal.Name = "lblExternal"
        Me.lblExternal.Size = New System.Drawing.Size(991, 42)
        Me.lblExternal.TabIndex = 75
        Me.lblExternal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblExternal.Visible = False
        '
        'ComposeMailMessageForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(991, 613)
        Me.Controls.Add(Me.lblExternal)
        Me.Controls.Add(Me.tvFolders)
        Me.Controls.Add(Me.btnAddSub)
        Me.Controls.Add(Me.btnRemoveSub)
        Me.Controls.Add(Me.btnAddFolder)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelMessage)
        Me.Controls.Add(Me.PanelMsgInfo)
        Me.Controls.Add(Me.PanelButtons)
        Me.Controls.Add(Me.dgUsers)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.btnRemoveFolder)
        Me.Controls.Add(Me.dgFolders)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel6)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.SandyBrown
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ComposeMailMessageForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SelbeRen Message Form"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMsgInfo.ResumeLayout(False)
        Me.PanelMsgInfo.PerformLayout()
        Me.PanelMessage.ResumeLayout(False)
        Me.PanelMessage.PerformLayout()
        Me.tsHeaderA.ResumeLayout(False)
        Me.tsHeaderA.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.tsHeaderB.ResumeLayout(False)
        Me.tsHeaderB.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.tsHeaderC.ResumeLayout(False)
        Me.tsHeaderC.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        Me.PanelButtons.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgFolders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.statusBarPanelStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statusBarPanelTransferMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Player1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
