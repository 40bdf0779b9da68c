' HandleEvents' helpers attached to boxes: the key filters let through only their characters. PrintDoc is left
' untested: with no printer installed, PrintDocument.Print throws InvalidPrinterException under mono.
Imports System.Reflection
Imports WelreLix

<Collection("App")>
Public Class HandleEventsTests
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    ' The characters of keys the box lets through.
    Private Shared Function Passed(ByVal box As TextBox, ByVal keys As String) As String
        Dim through As String = ""
        For Each c As Char In keys
            Dim e As New KeyPressEventArgs(c)
            box.GetType().GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, New Object() {e})
            If Not e.Handled Then through &= c
        Next
        Return through
    End Function

    <Fact>
    Public Sub KeyFiltersLetThroughOnlyTheirKeys()
        Dim events As New HandleEvents()
        Using f As New Form()
            Dim boxes() As TextBox = {New TextBox(), New TextBox(), New TextBox(), New TextBox(), New TextBox()}
            f.Controls.AddRange(boxes)
            f.Show()
            events.SubscribeStandard(boxes(0))
            events.SubscribeInt(boxes(1))
            events.SubscribeDec(boxes(2))
            events.SubscribeDate(boxes(3))
            events.SubscribeDateFormat(boxes(4))
            Const keys As String = "a7'./-" & vbBack
            Assert.Equal("a7./-" & vbBack, Passed(boxes(0), keys))
            Assert.Equal("7" & vbBack, Passed(boxes(1), keys))
            Assert.Equal("7." & vbBack, Passed(boxes(2), keys))
            boxes(2).Text = "1.5"
            Assert.Equal("7" & vbBack, Passed(boxes(2), keys))
            Assert.Equal("7./" & vbBack, Passed(boxes(3), keys))
            ' A date too short to read is refused and cleared when the box is left.
            boxes(4).Text = "1/2"
            Assert.Equal("TransAll Error Message|Invalid Date!!! Please Re-Enter", fx.CloseBoxes(Sub() LocalServer.Raise(boxes(4), "OnLeave")).Single())
            Assert.Equal("", boxes(4).Text)
            ' So is one that is no date.
            boxes(4).Text = "99/99/9999"
            Assert.Equal("TransAll Error Message|Invalid Date!!! Please Re-Enter!!!", fx.CloseBoxes(Sub() LocalServer.Raise(boxes(4), "OnLeave")).Single())
            Assert.Equal("", boxes(4).Text)
        End Using
    End Sub
End Class
