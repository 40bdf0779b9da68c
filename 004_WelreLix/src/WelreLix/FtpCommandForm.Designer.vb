Namespace WelreLix
Partial Class FtpCommandForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents textBox As System.Windows.Forms.TextBox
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FtpCommandForm))
        Me.textBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'textBox
        '
        Me.textBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textBox.Location = New System.Drawing.Point(0, 0)
        Me.textBox.Multiline = True
        Me.textBox.Name = "textBox"
        Me.textBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.textBox.Size = New System.Drawing.Size(576, 266)
        Me.textBox.TabIndex = 1
        Me.textBox.Text = ""
        '
        'FtpCommandForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(576, 266)
        Me.Controls.Add(Me.textBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FtpCommandForm"
        Me.Text = "FTP Command Trace"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
