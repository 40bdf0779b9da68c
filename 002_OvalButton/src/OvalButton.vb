Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class OvalButton
    Dim xStartColor As Color            'Used by the Color
    Dim xEndColor As Color              'propeties of the
    Dim xtext As String = "OvalButton1"    'Text part of the button
    Dim xWidth As Int32                 'width portion of object
    Dim xHeight As Int32                'Height portion of object
    Dim xColorAngle As Integer          'Angle at which the button
    'puts on the gradient
    Dim xShowFocus As Boolean = True    'Used to show a button has focus
    Dim xEnabled As Boolean = True      'To indicate whether control is enabled
    Dim HaveFocus As Boolean = False    'Set to true when mouse has focus
    'Store the three brushes that will be used
    Dim FocusBrush As Brush             'Focus (Inverse of first color)
    Dim ButtonBrush As Brush            'Gradient brush, formed by colors
    Dim TextBrush As Brush              'Font Text color brush
    'Shared variable to keep track of number of times object is created
    Shared counter As Integer

    Public Event Click() 'Raised or exposed events of the control
    Public Event MouseUp()

    ''' <summary>
    ''' All three brushes are created before InitializeComponent. Setting ForeColor and Size there
    ''' raises ForeColorChanged and Resize, and both reach ReCreateBrushes, which disposes the
    ''' existing brushes.
    ''' </summary>
    Public Sub New()
        'This call is needed by the UserControl Designer.
        MyBase.New()
        'Used to uniquely identify instance of object when more than one
        'is on the form. Auto increment, since this counter wont decrease
        counter += 1
        ' counter is Shared and never decreases, so default captions run OvalButton1, OvalButton2
        ' and on across every instance made in the process.
        xtext = "OvalButton" & CStr(counter)
        'All the following is required to properly set the control before
        '''''INITIALIZE COMPONENT to display it on time
        xStartColor = Color.Magenta     'Set properties to default value
        xEndColor = Color.Blue
        xColorAngle = 45
        'Control size parameters
        xWidth = 80
        ' The size must be set before the brushes below, since their gradient rectangle is read
        ' through width and height. A 0 by 0 rectangle makes LinearGradientBrush throw.
        xHeight = 35
        'FocusBrush -> Brush used to show that control has the mouse focus
        Dim ColorFoc As Color = Color.FromArgb(255, 255 - xStartColor.R, 255 - xStartColor.G, 255 - xStartColor.B)
        ' The focus colour is the RGB inverse of StartColor: Magenta (255, 0, 255) gives (0, 255,
        ' 0).
        FocusBrush = New SolidBrush(ColorFoc)
        'TextBrush - Paints the control's text
        TextBrush = New SolidBrush(Me.ForeColor)
        'ButtonBrush is stored as class-wide Brush object
        'Create a LinearGradientBrush using the object's ClientRectangle    
        Dim rect As New System.Drawing.Rectangle(0, 0, width, height)
        'Create Brush with those gradients
        ButtonBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, xStartColor, xEndColor, xColorAngle)
        InitializeComponent()
    End Sub
    Public Property text() As String    'Text in the button
        'xtext is a local variable used to store the text
        Get
            Return xtext
        End Get
        Set(ByVal value As String)  'value is a special variable
            xtext = value           'that you set as a property
            Me.Refresh()            'Refresh object to show new text
        End Set
    End Property
    Public Property StartColor() As Color   'Controls the Starting color
        Get                                 'of the gradient brush
            Return xStartColor
        End Get
        Set(ByVal Value As Color)
            xStartColor = Value
            ReCreateBrushes()               'Braches and Gradients
            Me.Refresh()                    'must be redefined
        End Set
    End Property
    Public Property EndColor() As Color     'Controls the Ending Color             
        Get                                 'of the gradient brush
            Return xEndColor
        End Get
        Set(ByVal Value As Color)
            xEndColor = Value
            ReCreateBrushes()               'Braches and Gradients
            Me.Refresh()                    'Must be redefined
        End Set
    End Property
    Public Property ColorAngle() As Integer 'Angle at which the
        Get                                 'colors are distributed
            Return xColorAngle
        End Get
        Set(ByVal Value As Integer)
            xColorAngle = Value
            ReCreateBrushes()               'Braches and Gradients
            Me.Refresh()                    'Must be redefined
        End Set
    End Property
    Public Property width() As Integer      'Retrieve/set property
        Get
            Return xWidth
        End Get
        Set(ByVal Value As Integer)
            ' Values under 16 only show a message, and the stored size and the control keep their
            ' old values. This keeps the gradient rectangle from being empty.
            If Value < 16 Then
                MsgBox("Width Cannot be less than 16")
            Else
                xWidth = Value
                ' Setting MyBase.Width raises Resize, which writes the same value back through
                ' this setter.
                MyBase.Width = Value
                ReCreateBrushes()           'Braches and Gradients
                Me.Refresh()                'Must be redefined
            End If
        End Set
    End Property
    Public Property height() As Integer     'Retrieve/set property
        Get
            Return xHeight
        End Get
        Set(ByVal Value As Integer)
            If Value < 16 Then
                MsgBox("Height Cannot be less than 16")
            Else
                xHeight = Value
                MyBase.Height = Value
                ReCreateBrushes()           'Braches and Gradients
                Me.Refresh()                'Must be redefined
            End If
        End Set
    End Property
    Public Property ShowFocus() As Boolean  'Retrieve property/show focus
        Get
            Return xShowFocus
        End Get
        Set(ByVal Value As Boolean)
            ' There is no repaint here, so the change appears at the next repaint.
            xShowFocus = Value
        End Set
    End Property
    Public Overloads Property Enabled() As Boolean  'Retrieve/set property
        Get
            Return xEnabled
        End Get
        Set(ByVal Value As Boolean)
            xEnabled = Value
            'Disable control. enabled is a MyBase property
            MyBase.Enabled = Value
            ' Rebuilding the brushes switches the text between ForeColor and LightGray.
            ReCreateBrushes()           'Braches and Gradients
            Me.Refresh()                'Must be redefined
        End Set
    End Property
    'Dispose of old brushes and create new ones
    Private Sub ReCreateBrushes()
        ' Each brush is disposed before it is replaced, so all three must already exist whenever
        ' this runs.
        Dim xrect As New System.Drawing.Rectangle(0, 0, width, height)
        'Dispose of all brushes
        ButtonBrush.Dispose()
        'Create Brush with those gradients
        ButtonBrush = New System.Drawing.Drawing2D.LinearGradientBrush(xrect, xStartColor, xEndColor, xColorAngle)
        'Color of the brush that paints the focus
        'Color varies with starting and ending colors of the control
        Dim ColorFoc As Color = Color.FromArgb(255, 255 - xStartColor.R, 255 - xStartColor.G, 255 - xStartColor.B)
        FocusBrush.Dispose()
        ' Equal colour names give a solid inverse ring. Otherwise the ring uses the gradient
        ' reversed, from EndColor to StartColor.
        If xStartColor.Name = xEndColor.Name Then
            FocusBrush = New SolidBrush(ColorFoc)
        Else
            FocusBrush = New LinearGradientBrush(xrect, xEndColor, xStartColor, xColorAngle)
        End If
        'Brush that defines ForeColor
        'Color is xEnabled dependent
        If xEnabled = True Then     'Use ForeColor as set in the form
            ' ColorFoc is reused here for the text colour. Disabled text is always LightGray,
            ' whatever ForeColor is.
            ColorFoc = Me.ForeColor
        Else                        'Use Lightgray so that text will look grayed
            ColorFoc = Color.LightGray
        End If
        TextBrush.Dispose()
        TextBrush = New SolidBrush(ColorFoc)    'Create new brush
    End Sub
    'Handled to repaint control when resizing is made
    Private Sub OvalButton_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' This copies the real size into xWidth and xHeight through the properties. A resize under
        ' 16 pixels shows the message and leaves the painted oval at its previous size.
        Dim cg As Graphics = Me.CreateGraphics 'Device context graphics object
        Dim size As SizeF  'Used to store measurement of the string
        size = cg.MeasureString(xtext, Font) 'Get size of the string
        'REQUIRED SO PAINT FUNCTION OPERATES PROPERLY
        'beginning values of width and height.
        width = MyBase.Width                'Take Values from Width and Height
        height = MyBase.Height              'and copy into local variables
        cg.Clear(Me.BackColor)              'Clear the control
        'Paint control.ClientRectangle    
        cg.FillEllipse(ButtonBrush, 0, 0, xWidth, xHeight)  'Paint ellipse that makes the control
        ' The text is centred. An 80 by 35 button with text measuring 60 by 13 draws it at (10,
        ' 11). Text wider than the button gets a negative offset and is cut off at both sides.
        cg.DrawString(xtext, Font, TextBrush, (width - size.Width) / 2.0F, (height - size.Height) / 2.0F)
        cg.Dispose()
    End Sub
    'Method override: Button must repaint itself when W.forms asks for it
    Private Sub OvalButton_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ' The focus ring is inset 2 pixels on every side, so on 80 by 35 it spans 76 by 31 from
        ' (2, 2).
        Dim cg As Graphics = Me.CreateGraphics 'Device context graphics object
        Dim size As SizeF  'Used to store measurement of the string
        size = cg.MeasureString(xtext, Font) 'Get the size of a string
        cg.Clear(Me.BackColor)              'Clear the control
        'Paint control.ClientRectangle    
        cg.FillEllipse(ButtonBrush, 0, 0, xWidth, xHeight)
        'Paint focus ellipse when it exists
        If HaveFocus And xShowFocus Then
            'IMPORTANT
            'appears incorrectly. So we adjust for the thickness of the pen and draw
            'an ellipse that goes within the parameters of the Focus ellipse
            'NOTE: This paint event also paints the ellipse around a button when the
            'TABSTOP ORDER causes the button to have focus
            'Pen thickness is set at 1 so in increase drawing by 2 at each end replacing
            'CG.Pen with a pen in paint first then Call DrawEllips method by CG.
            Dim FocusPen As New Pen(FocusBrush)
            cg.DrawEllipse(FocusPen, 2, 2, width - 4, height - 4)
            FocusPen.Dispose()
        End If
        cg.DrawString(xtext, Font, TextBrush, (width - size.Width) / 2.0F, (height - size.Height) / 2.0F)
        cg.Dispose()
    End Sub
    'Method override: Button must repaint itself when control has been clicked
    'Provides visual emulation when clicked by repainting the control 1 pixel off
    'NOTE: Initially created an Oval as large as the ClientRectangle, do not
    'forget that pen widths occupies 1/2 of the width and there is an offset
    'so we remove 2 (1 at each side) from both height and width
    Private Sub OvalButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        ' For the pressed look the oval shrinks 1 pixel on each side and the ring moves in to 3
        ' pixels. Nothing undoes this until MouseUp repaints.
        Dim cg As Graphics              'Device context graphics object
        Dim size As SizeF               'Used to store measurement of the string
        Dim PaintPen As System.Drawing.Pen = New Pen(FocusBrush)     'Required to create object to create focus when mouse is over
        cg = Me.CreateGraphics
        size = cg.MeasureString(xtext, Font) 'Get the size of a string
        cg.Clear(Me.BackColor)              'Clear the control
        'Paint control.ClientRectangle    
        cg.FillEllipse(ButtonBrush, 1, 1, width - 2, height - 2)
        'Paint focus ellipse when it exists 
        If HaveFocus And xShowFocus Then
            '< The Drawellipse method paints outside the ellipse region, below we adjust for the thickness of the pen(1)
            ' Draw the focus using cg.Fillellipse (brush) or use a pen (width of 1 w/cg.DrawEllipse) 03/11/04
            cg.DrawEllipse(PaintPen, 3, 3, width - 6, height - 6)
        End If
        cg.DrawString(xtext, Font, TextBrush, (width - size.Width) / 2.0F, (height - size.Height) / 2.0F)
        PaintPen.Dispose()
        cg.Dispose()
    End Sub
    Private Sub OvalButton_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp
        ' Repainting before raising the events means handlers run with the normal look restored.
        Me.Refresh()    'Force a repaint of the object to remove the pressed look
        'Raise the events of the Up and clicks
        RaiseEvent MouseUp()
        ' Click follows MouseUp on every mouse-up, for any button and wherever the pointer is
        ' released.
        RaiseEvent Click()
    End Sub
    Private Sub OvalButton_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.GotFocus
        'INDICATE TO PAINT FOCUS
        'Repaint control focus ellipse
        HaveFocus = True
        ' Paint reads HaveFocus to decide whether to draw the ring.
        Refresh()   'OvalButton_Paint will paint the focus ellipse
    End Sub
    Private Sub OvalButton_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LostFocus
        'Ellipse of focus removed
        HaveFocus = False
        Refresh()   'OvalButton_paint will paint the lost focus
    End Sub
    Private Sub OvalButton_ForeColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ForeColorChanged
        ' This also runs during InitializeComponent, when ForeColor is first set.
        ReCreateBrushes()   'Recreate brushes to new ForeColor
        Refresh()           'Repaint button with new ForeColor
    End Sub
    Private Sub OvalButton_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub
End Class
