' The program's start: My.Application makes the sign-on page its main form, and the page loads against the stand-in.
<Collection("App")>
Public Class StartTests
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub StartsOnTheSignOnPage()
        Dim page As SelbeRen_Email.SignonPage = Assert.IsType(Of SelbeRen_Email.SignonPage)(fx.NewMainForm())
        ' SignonPage_Load ends the process for a second running copy or a missing connection: check both first.
        Assert.True(fx.WaitAlone(), "another process runs under this test host's name")
        Assert.False(page.PrevInstance())
        Assert.True(page.IsConnectionAvailable(), "the stand-in does not answer the connection check")
        Try
            Assert.Empty(fx.CloseBoxes(Sub() page.Show()))
            Assert.True(page.Visible)
            ' The last lines of SignonPage_Load mark the copyright label.
            Assert.StartsWith(Chr(169) & " ", page.Controls.Find("Label1", True)(0).Text)
        Finally
            page.Close()
        End Try
    End Sub
End Class
