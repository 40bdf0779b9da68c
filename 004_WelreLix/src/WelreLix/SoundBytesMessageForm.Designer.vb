Namespace WelreLix

    Partial Class SoundBytesMessageForm
        Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

        '' ********************************************************************************
        '' Form overrides dispose to clean up the component list.
        '' ********************************************************************************
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        '' ********************************************************************************
        '' Required by the Windows Form Designer.
        '' ********************************************************************************
        Private components As System.ComponentModel.IContainer

        '' ********************************************************************************
        '' NOTE: The following procedure is required by the Windows Form Designer.
        '' It can be modified using the Windows Form Designer.
        '' Do not modify it using the code editor.
        '' ********************************************************************************
        Friend WithEvents lblMessage As System.Windows.Forms.Label

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.lblMessage = New System.Windows.Forms.Label()
            Me.SuspendLayout()
            '' 
            '' lblMessage
            '' 
            Me.lblMessage.BackColor = System.Drawing.Color.FromArgb((CInt((CByte(224)))), (CInt((CByte(224)))), (CInt((CByte(224)))))
            Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(0, Byte)))
            Me.lblMessage.ForeColor = System.Drawing.Color.Black
            Me.lblMessage.Location = New System.Drawing.Point(32, 16)
            Me.lblMessage.Name = "lblMessage"
            Me.lblMessage.Size = New System.Drawing.Size(232, 56)
            Me.lblMessage.TabIndex = 0
            Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '' 
            '' SoundBytesMessageForm
            '' 
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.BackColor = System.Drawing.SystemColors.ActiveCaption
            Me.ClientSize = New System.Drawing.Size(376, 88)
            Me.ControlBox = False
            Me.Controls.Add(Me.lblMessage)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "SoundBytes EnterpriseMessageForm"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "SoundBytes Enterprise Message"
            Me.ResumeLayout(False)

        End Sub

#End Region

    End Class

End Namespace
