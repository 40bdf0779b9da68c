' Declares the state of a Windows Forms window for composing mail: an SMTP client, sender,
' recipient, subject and message strings, attachment lists, and references to its controls. The
' message body is split into three rich-text sections (A, B and C), so most per-message settings
' are repeated as three fields, one per section. All fields are Public, so any code holding the
' form can read or overwrite them at any time. A Win32 SendMessage import and the EM_CHARFROMPOS
' message number let code query an edit control for the character at a given point.
Imports System.Data.SqlClient
Imports System.io
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports MiroRex.Mail
Imports System.Security.Cryptography
Imports MiroRex
Imports Microsoft.win32

Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fully qualified to the MiroRex.Mail client type. It is Nothing until assigned, so any use
    ''' before assignment throws NullReferenceException.
    ''' </summary>
    Public mySMTPs As MiroRex.Mail.SmtpClient
    ''' <summary>
    ''' The A, B and C groups map to the three body sections. Adding a section means adding a field
    ''' to every such group here: style, read-once, current-time, message text and font size.
    ''' </summary>
    Public intItalicA As Integer
    Public intBoldA As Integer
    Public intUnderlineA As Integer

    Public intItalicB As Integer
    Public intBoldB As Integer
    Public intUnderlineB As Integer

    Public intItalicC As Integer
    Public intBoldC As Integer
    Public intUnderlineC As Integer

    Public int128 As Integer
    Public str128Key As String
    ''' <summary>
    ''' One read-once field per section, matching the cbReadOnceA to C check boxes and btnReadOnceA
    ''' to C buttons declared below.
    ''' </summary>
    Public intReadOnceA As Integer
    Public intReadOnceB As Integer
    Public intReadOnceC As Integer
    Public intAttachedFiles As Integer
    Public strCompanyID As String
    Public strMsgID As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or ReDim'd.
    ''' intAttachedFiles is a separate count and is not tied to this array's length, so the two can
    ''' disagree.
    ''' </summary>
    Public strAttFiles() As String
    Public intViewOnce As Integer
    ''' <summary>
    ''' Integer counters per section, alongside the three per-section timers declared below.
    ''' </summary>
    Public intCurrentTimeA As Integer
    Public intCurrentTimeB As Integer
    Public intCurrentTimeC As Integer
    Public strAcct As String
    Public strUser As String
    Public strPassword As String
    Public strFrom As String
    Public strSubject As String
    Public strMessage As String
    Public strMessageA As String
    Public strMessageB As String
    Public strMessageC As String
    Public strIDCompany As String
    ''' <summary>
    ''' A DateTime value, so it starts as DateTime.MinValue rather than Nothing. Code needing "no
    ''' date yet" must test for that value.
    ''' </summary>
    Public dtMsgDate As DateTime
    ''' <summary>
    ''' A Color structure that defaults to Color.Empty until set.
    ''' </summary>
    Public clrBtnColor As Color
    Public intFormCount As Integer
    Public intReply As Integer
    Public strTo As String
    Public strReceived As String
    Public intMsgID As Integer
    Public strUnlock As String
    Public strPlayFile As String
    Public intFileAttach As Integer
    ''' <summary>
    ''' An untyped ArrayList that is Nothing until constructed. Its items come back as Object and
    ''' need a cast on read.
    ''' </summary>
    Public alStoreFiles As ArrayList
    Public myComputer As String
    Public intMasterMsg As Integer
    Public intPostDestruct As Integer
    Public intADWarning As Integer
    Public intNoForward As Integer
    ''' <summary>
    ''' Folder data held as a DataSet, alongside the tvFolders tree and the dgFolders grid declared
    ''' below.
    ''' </summary>
    Public dFolders As DataSet

    ''' <summary>
    ''' Integer font sizes per section default to 0. A Font cannot be built with size 0, so set
    ''' these before using them.
    ''' </summary>
    Public intFontSizeA As Integer
    Public intFontSizeB As Integer
    Public intFontSizeC As Integer
    Public strSelectedFile As String

    ''' <summary>
    ''' Declare statements inside a class are implicitly Shared, so this can be called without a
    ''' form instance. It binds to the ANSI SendMessageA entry in user32, which sends a message
    ''' synchronously to the window handle and returns that window's result.
    ''' </summary>
    Declare Function SendMessageLong Lib "user32" _
    Alias "SendMessageA" _
    (ByVal hWnd As IntPtr, ByVal wMsg As Integer, _
    ByVal wParam As Integer, ByVal lParam As Integer) _
    As Long

    ''' <summary>
    ''' 215 is the Win32 message number (hex D7) for EM_CHARFROMPOS. That message asks an edit
    ''' control for the character nearest a client-area point.
    ''' </summary>
    Private Const EM_CHARFROMPOS = 215

    Public intKeepNew As Integer
    Public intFirstLoad As Integer
    Public intFormNumber As Integer
    ''' <summary>
    ''' Typed as the base Form class, so reaching members of a specific form needs a cast. Holding
    ''' these references keeps the other forms reachable for as long as this form is.
    ''' </summary>
    Public frmPassed As Form
    Public frmStatus As Form
    Public frmPassed2 As Form

    ''' <summary>
    ''' For WithEvents fields, assigning a new control unhooks any Handles-clause handlers from the
    ''' old control and hooks them to the new one. Swap controls through these fields, not behind
    ''' them.
    ''' </summary>
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtHeaderC As System.Windows.Forms.RichTextBox
    Friend WithEvents btnYellow2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGreen2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBrown2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRed2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrange2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBlack2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' OvalButton.OvalButton controls, each paired by name with a check box of the same option in
    ''' the designer region below.
    ''' </summary>
    Friend WithEvents btn128 As OvalButton.OvalButton
    Friend WithEvents btnReadOnceA As OvalButton.OvalButton
    Friend WithEvents btnReadOnceB As OvalButton.OvalButton
    Friend WithEvents btnReadOnceC As OvalButton.OvalButton
    Friend WithEvents btnViewOnceAttachment As OvalButton.OvalButton
    Friend WithEvents btnAttach As OvalButton.OvalButton
    Friend WithEvents btnDODDelete As OvalButton.OvalButton
    Friend WithEvents btnPostDestruct As OvalButton.OvalButton
    Friend WithEvents btnNoPhoto As OvalButton.OvalButton
    Friend WithEvents btnADWarning As OvalButton.OvalButton
    Friend WithEvents btnConfirmReceipt As OvalButton.OvalButton
    Friend WithEvents btnNoForward As OvalButton.OvalButton
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so handlers may touch controls directly.
    ''' They do not fire until Enabled is set or Start is called.
    ''' </summary>
    Friend WithEvents timerCurrentTimeC As System.Windows.Forms.Timer
    Friend WithEvents timerCurrentTimeA As System.Windows.Forms.Timer
    Friend WithEvents TimerCurrentTimeB As System.Windows.Forms.Timer
    Friend WithEvents TimerSeconds As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Section C's formatting strip holds bold, italic and underline buttons, a font-size split
    ''' button and a colour split button.
    ''' </summary>
    Friend WithEvents tsHeaderC As System.Windows.Forms.ToolStrip
    Friend WithEvents btnboldc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnItalicC As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnUnderLineC As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton2 As System.Windows.Forms.ToolStripSplitButton
    ''' <summary>
    ''' Each menu item is one font-size choice for section C.
    ''' </summary>
    Friend WithEvents cbFont83 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont93 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont103 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont113 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont133 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont143 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont153 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont163 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitButton5 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnBlue3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnYellow3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGreen3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBrown3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnred3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrange3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBlack3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lstExternal As System.Windows.Forms.ListBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblExternal As System.Windows.Forms.Label

    ''' <summary>
    ''' An untyped ArrayList that is Nothing until constructed, declared outside the designer
    ''' region.
    ''' </summary>
    Public alKeepID As ArrayList

    'Rich Text Boxes
    'RichTextBox a = Main Section
    'RichTextBox B = Section 2
    'RichTextBox C = Section 3

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Windows Form Designer items

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Fields in this region are normally created and wired by the form designer. Editing them by
    ''' hand can be overwritten when the designer regenerates.
    ''' </summary>
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnForward As System.Windows.Forms.Button
    Friend WithEvents btnReply As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid control, not DataGridView. Its binding and styling
    ''' APIs differ.
    ''' </summary>
    Friend WithEvents dgUsers As System.Windows.Forms.DataGrid
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents PanelMsgInfo As System.Windows.Forms.Panel
    Friend WithEvents txtMsgDate As System.Windows.Forms.TextBox
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents cbUsers As System.Windows.Forms.ComboBox
    Friend WithEvents txtMsgID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PanelMessage As System.Windows.Forms.Panel
    Friend WithEvents lblSectionC As System.Windows.Forms.Label
    Friend WithEvents lblSectionB As System.Windows.Forms.Label
    Friend WithEvents lblSectionA As System.Windows.Forms.Label
    ''' <summary>
    ''' The check boxes from here to cbViewOnce hold the per-message options. Several share names
    ''' with the OvalButton fields above.
    ''' </summary>
    Friend WithEvents cbAttach As System.Windows.Forms.CheckBox
    Friend WithEvents OFDAttach As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cbConfirmReceipt As System.Windows.Forms.CheckBox
    Friend WithEvents cbNoForward As System.Windows.Forms.CheckBox
    Friend WithEvents cbDODDeletion As System.Windows.Forms.CheckBox
    Friend WithEvents cbPostDestruct As System.Windows.Forms.CheckBox
    Friend WithEvents cbNoPhoto As System.Windows.Forms.CheckBox
    Friend WithEvents cbAdWarning As System.Windows.Forms.CheckBox
    Friend WithEvents cb128 As System.Windows.Forms.CheckBox
    Friend WithEvents cbReadOnceA As System.Windows.Forms.CheckBox
    Friend WithEvents cbReadOnceB As System.Windows.Forms.CheckBox
    Friend WithEvents cbReadOnceC As System.Windows.Forms.CheckBox
    Friend WithEvents cbViewOnce As System.Windows.Forms.CheckBox
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Recipients are held in list boxes (lstSendTo here, lstExternal above) as well as in the
    ''' txtManual and txtCC text boxes.
    ''' </summary>
    Friend WithEvents lstSendTo As System.Windows.Forms.ListBox
    Friend WithEvents txtHeaderB As System.Windows.Forms.RichTextBox
    Friend WithEvents txtHeaderA As System.Windows.Forms.RichTextBox
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents btnAddFolder As System.Windows.Forms.Button
    Friend WithEvents btnAddSub As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSub As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFolder As System.Windows.Forms.Button
    Friend WithEvents dgFolders As System.Windows.Forms.DataGrid
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtManual As System.Windows.Forms.TextBox
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblDrafts As System.Windows.Forms.Label
    Friend WithEvents lblOutbox As System.Windows.Forms.Label
    Friend WithEvents lblTerror As System.Windows.Forms.Label
    Friend WithEvents lblInbox As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' StatusBar is the older status control; its text is set through the StatusBarPanel fields
    ''' below.
    ''' </summary>
    Friend WithEvents statusBar As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' An ActiveX wrapper around Windows Media Player. It needs the player's COM component
    ''' registered on the machine, or the form fails to load.
    ''' </summary>
    Friend WithEvents Player1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents statusBarPanelStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents statusBarPanelTransferMode As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Two more UI-thread timers, idle until enabled like the ones above.
    ''' </summary>
    Friend WithEvents timerRefresh As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
#End Region


End Class
End Namespace
