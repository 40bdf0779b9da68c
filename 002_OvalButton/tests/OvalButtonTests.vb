' Tests of the OvalButton control's jobs, on a shown form under Xvfb. The control paints through
' CreateGraphics, so each check reads the screen.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each Fact, so every test starts from the form and button set up
''' in New, and Dispose closes them afterwards.
''' </summary>
Public Class OvalButtonTests
    Implements IDisposable

    Private ReadOnly frm As New Form
    Private ReadOnly btn As New OvalButton.OvalButton
    ''' <summary>
    ''' The button size is also the size of each shot, and the test pixel positions come from it: w
    ''' \ 8 = 20, w * 7 \ 8 = 140, h \ 2 = 30.
    ''' </summary>
    Private ReadOnly w As Integer = 160, h As Integer = 60

    Public Sub New()
        frm.StartPosition = FormStartPosition.Manual
        Dim scr = Screen.PrimaryScreen.Bounds     'a corner that other tests' windows are unlikely to cover
        frm.Location = New Point(scr.Right - 280, scr.Bottom - 160)
        frm.ClientSize = New Size(240, 120)
        ' The button therefore starts unfocused, which the zero-cyan check before Focus in
        ' FocusRingShownOnlyWhenFocused relies on.
        Dim tb As New TextBox       'takes the focus first
        tb.Location = New Point(5, 90)
        frm.Controls.Add(tb)
        btn.Location = New Point(20, 20)
        btn.Size = New Size(w, h)
        btn.text = "Oval"
        btn.ForeColor = Color.Black
        btn.StartColor = Color.Red
        btn.EndColor = Color.Blue
        btn.ColorAngle = 0
        frm.Controls.Add(btn)
        frm.Show()
        ' Lets the form show and paint before any test reads the screen.
        Pump(300)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Close()
        frm.Dispose()
        ' Lets the close messages run so the closed window is gone before the next test shoots.
        Pump(50)
    End Sub

    ''' <summary>
    ''' Runs the message loop in 10 ms steps until ms has passed, so paints and focus changes land
    ''' before a shot; the body runs at least once even for 0.
    ''' </summary>
    Private Shared Sub Pump(ms As Integer)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While sw.ElapsedMilliseconds < ms
    End Sub

    Private Function Shot() As Bitmap
        Dim bmp As New Bitmap(w, h)
        Using g = Graphics.FromImage(bmp)
            ' The control paints through CreateGraphics, so only the screen holds its look; any
            ' window lying over this area would show in the shot instead.
            g.CopyFromScreen(btn.PointToScreen(Point.Empty), Point.Empty, bmp.Size)
        End Using
        Return bmp
    End Function

    ' Counts pixels of the shot that match, with the bounding box of those pixels.
    Private Shared Function Count(bmp As Bitmap, test As Func(Of Color, Boolean), Optional ByRef box As Rectangle = Nothing) As Integer
        ' The box starts inverted so the first match sets it; with no match a 160 by 60 shot gives
        ' Left 160 and Right 0.
        Dim n = 0, x0 = bmp.Width, y0 = bmp.Height, x1 = -1, y1 = -1
        For y = 0 To bmp.Height - 1
            For x = 0 To bmp.Width - 1
                If test(bmp.GetPixel(x, y)) Then
                    n += 1
                    x0 = Math.Min(x0, x) : y0 = Math.Min(y0, y) : x1 = Math.Max(x1, x) : y1 = Math.Max(y1, y)
                End If
            Next
        Next
        ' Adding 1 makes the last matching pixel inclusive, so a single match at (5, 7) gives a 1
        ' by 1 box at (5, 7).
        box = Rectangle.FromLTRB(x0, y0, x1 + 1, y1 + 1)
        Return n
    End Function

    Private Shared Function Dark(c As Color) As Boolean
        ' CInt makes the sum Integer, so a total such as 200 + 200 + 200 cannot overflow Byte.
        Return CInt(c.R) + c.G + c.B < 150
    End Function
    Private Shared Function Grey(c As Color) As Boolean   'the gradients here have no green
        ' The upper bound on green keeps near-white pixels out.
        Return c.G > 120 AndAlso c.R > 120 AndAlso c.B > 120 AndAlso c.G < 225
    End Function
    Private Shared Function Cyan(c As Color) As Boolean
        ' Cyan is the inverse of pure red (0, 255, 255); the margins let blended edge pixels
        ' match.
        Return c.R < 60 AndAlso c.G > 200 AndAlso c.B > 200
    End Function
    Private Shared Function Same(a As Color, b As Color) As Boolean
        ' Each channel may differ by at most 7.
        Return Math.Abs(CInt(a.R) - b.R) < 8 AndAlso Math.Abs(CInt(a.G) - b.G) < 8 AndAlso Math.Abs(CInt(a.B) - b.B) < 8
    End Function

    ' Sends a mouse message through the control's own message handling.
    Private Sub Mouse(msg As Integer)
        ' lParam holds y in the high word and x in the low word: (30 << 16) Or 80 = 1966160, the
        ' button's centre; for a button-down message wParam 1 marks the left button as held.
        Dim m = Message.Create(btn.Handle, msg, New IntPtr(If(msg = &H201, 1, 0)), New IntPtr((h \ 2) << 16 Or (w \ 2)))
        Dim args = New Object() {m}
        ' The tests shoot straight after this call with no Pump, relying on the control finishing
        ' its handling, painting included, before Invoke returns.
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(btn, args)
    End Sub

    <Fact>
    Public Sub PaintsGradientOvalWithCaptionCentred()
        Dim bmp = Shot()
        ' Pixel (1, 1) lies outside the ellipse.
        Assert.True(Same(bmp.GetPixel(1, 1), frm.BackColor), "corner outside the oval")
        Dim l = bmp.GetPixel(w \ 8, h \ 2), r = bmp.GetPixel(w * 7 \ 8, h \ 2)
        Assert.True(l.R > l.B + 100 AndAlso r.B > r.R + 100, l.ToString() & r.ToString())
        Dim box As Rectangle
        Assert.True(Count(bmp, AddressOf Dark, box) > 10)
        ' The caption is centred when Left + Right is near w: Left 60 and Right 100 give 160.
        Assert.InRange(box.Left + box.Right, w - 4, w + 4)
        Assert.InRange(box.Top + box.Bottom, h - 6, h + 6)
    End Sub

    <Fact>
    Public Sub FocusRingShownOnlyWhenFocused()
        btn.EndColor = Color.Red        'one colour gives a solid ring of its inverse, cyan
        Pump(50)
        Assert.Equal(0, Count(Shot(), AddressOf Cyan))
        btn.Focus()
        Pump(100)
        Dim box As Rectangle
        Assert.True(btn.Focused)
        Assert.True(Count(Shot(), AddressOf Cyan, box) > 100)
        ' Rectangle (2, 2, 157, 57) means the ring's last pixels are at x 158 and y 58.
        Assert.Equal(New Rectangle(2, 2, w - 3, h - 3), box)
    End Sub

    <Fact>
    Public Sub NoFocusRingWithShowFocusOff()
        btn.EndColor = Color.Red
        btn.ShowFocus = False
        btn.Focus()
        Pump(100)
        Assert.True(btn.Focused)
        Assert.Equal(0, Count(Shot(), AddressOf Cyan))
    End Sub

    <Fact>
    Public Sub MouseDownShowsPressedLook()
        btn.EndColor = Color.Red
        btn.Focus()
        Pump(100)
        Dim box As Rectangle
        Dim bmp = Shot()
        Assert.False(Same(bmp.GetPixel(0, h \ 2), frm.BackColor))
        Mouse(&H201)                    'WM_LBUTTONDOWN
        bmp = Shot()
        ' At rest, pixel (0, 30) is on the oval's edge; once pressed it shows the background.
        Assert.True(Same(bmp.GetPixel(0, h \ 2), frm.BackColor), "oval shrunk by a pixel")
        Count(bmp, AddressOf Cyan, box)
        ' The pressed ring is one pixel smaller on each side than the focused ring.
        Assert.Equal(New Rectangle(3, 3, w - 5, h - 5), box)
        Assert.True(Count(bmp, AddressOf Dark) > 10, "caption kept")
    End Sub

    <Fact>
    Public Sub MouseUpRaisesMouseUpThenClickWithNormalLook()
        Dim seen As New List(Of String)
        ' The shot is taken inside the handler, so "False" shows the oval is back to full size
        ' before MouseUp is raised.
        AddHandler btn.MouseUp, Sub() seen.Add("MouseUp " & Same(Shot().GetPixel(0, h \ 2), frm.BackColor))
        AddHandler btn.Click, Sub() seen.Add("Click")
        Mouse(&H201)
        Assert.Empty(seen)
        Mouse(&H202)                    'WM_LBUTTONUP
        Assert.Equal(New String() {"MouseUp False", "Click"}, seen)
    End Sub

    <Fact>
    Public Sub SizeUnder16RefusedWithSizeKept()
        Dim boxes As New List(Of Form)
        ' Each tick closes one form that is neither frm nor already seen; the ticks run while a
        ' message box's modal loop is waiting.
        Dim closer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f IsNot frm AndAlso Not boxes.Contains(f) Then boxes.Add(f) : f.Close() : Exit For
                                    Next
                                End Sub
        closer.Start()
        btn.width = 10
        btn.height = 15
        closer.Stop()
        ' One box for each rejected setter, width and height.
        Assert.Equal(2, boxes.Count)
        Assert.Equal(New Size(w, h), New Size(btn.width, btn.height))
        Assert.Equal(New Size(w, h), btn.Size)
    End Sub

    <Fact>
    Public Sub EnabledOffGreysCaption()
        Dim bmp = Shot()
        Assert.True(Count(bmp, AddressOf Dark) > 10)
        Assert.Equal(0, Count(bmp, AddressOf Grey))
        btn.Enabled = False
        bmp = Shot()
        Assert.Equal(0, Count(bmp, AddressOf Dark))
        Assert.True(Count(bmp, AddressOf Grey) > 10)
    End Sub

    <Fact>
    Public Sub ColourAndAngleChangesRepaint()
        btn.EndColor = Color.Lime
        Dim r = Shot().GetPixel(w * 7 \ 8, h \ 2)
        Assert.True(r.G > 150 AndAlso r.B < 50, r.ToString())
        ' At 180 degrees the ends swap, so green moves to the left and red to the right.
        btn.ColorAngle = 180
        Dim bmp = Shot()
        Dim l = bmp.GetPixel(w \ 8, h \ 2)
        r = bmp.GetPixel(w * 7 \ 8, h \ 2)
        Assert.True(l.G > 150 AndAlso r.R > 150, l.ToString() & r.ToString())
    End Sub
End Class
