Namespace WelreLix
Partial Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsHeaderA As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnUnderLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFontSize As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents cbFont8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitButton3 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnBlue1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnYellow1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGreen1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBrown1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRed1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOrange1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBlack1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDecrypt As System.Windows.Forms.Label
    Friend WithEvents cbTimer As System.Windows.Forms.ComboBox
    Friend WithEvents txtDecrypt As System.Windows.Forms.TextBox
    Friend WithEvents lblMsgTimer As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHeaderB As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBoldB As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnItalicB As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnUnderLineB As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents cbFont82 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFOnt92 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont102 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFOnt112 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFOnt122 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont132 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont142 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont152 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbFont162 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitButton4 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnBlue2 As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
