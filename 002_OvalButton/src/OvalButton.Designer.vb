Partial Class OvalButton
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list and the brushes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then If Not (components Is Nothing) Then components.Dispose()
        If disposing Then
            ButtonBrush.Dispose()
            FocusBrush.Dispose()
            TextBrush.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'OvalButton
        '
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(128, Byte))
        Me.Name = "OvalButton"
        Me.Size = New System.Drawing.Size(80, 35)

    End Sub
End Class
