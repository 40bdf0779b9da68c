' Folders in the compose window: added and removed with its buttons, kept by the service between windows.
Imports System.Reflection
Imports WelreLix

<Collection("App")>
Public Class FolderTests
    Private ReadOnly fx As AppFixture

    Public Sub New(ByVal fx As AppFixture)
        Me.fx = fx
    End Sub

    ' Runs a click that asks for a folder name, answering its input box with the name.
    Private Function Click(ByVal f As Form, ByVal button As String, Optional ByVal name As String = "") As List(Of String)
        ' Every 100 ms the timer looks for a modal form whose type is exactly Form, fills its
        ' first TextBox with the name and closes it with OK.
        Dim answer As New Timer()
        answer.Interval = 100
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If box.Modal AndAlso box.GetType() Is GetType(Form) Then
                                            box.Controls.OfType(Of TextBox)().First().Text = name
                                            box.DialogResult = DialogResult.OK
                                        End If
                                    Next
                                End Sub
        answer.Start()
        Try
            ' The click blocks inside the input box until the timer answers it; the result is the
            ' list of boxes CloseBoxes gathered.
            Return fx.CloseBoxes(Sub() CType(LocalServer.Find(f, button), Button).PerformClick())
        Finally
            ' Disposing the timer stops it, so it cannot answer a dialog opened later.
            answer.Dispose()
        End Try
    End Function

    Private Function Tree(ByVal f As Form) As TreeView
        Return LocalServer.Find(f, "tvFolders")
    End Function

    Private Function Shown() As ComposeMailMessageForm
        Dim f As ComposeMailMessageForm = OutsideMailTests.Compose("bob", "bob1")
        ' The form is opened under CloseBoxes, so any box shown while it loads is dismissed.
        fx.CloseBoxes(Sub() LocalServer.Open(f))
        Return f
    End Function

    <Fact>
    Public Sub FoldersAreAddedRemovedAndKeptByTheService()
        Dim f As ComposeMailMessageForm = Shown()
        Try
            ' A mouse reaches each folder button: nothing lies over its middle.
            Dim buttons() As String = {"btnAddFolder", "btnRemoveFolder", "btnAddSub", "btnRemoveSub"}
            ' GetChildAtPoint returns the topmost child 57,11 from each button's corner, so any
            ' control covering a button's middle would change the name found.
            Assert.Equal(buttons, buttons.Select(Function(b) f.GetChildAtPoint(CType(LocalServer.Find(f, b), Control).Bounds.Location + New Drawing.Size(57, 11)).Name))
            Assert.Empty(Click(f, "btnAddFolder", "Work"))
            ' A trailing space still counts as the existing name.
            Assert.Equal("SelbeRen Program Message|Folder Already Exists!!!", Click(f, "btnAddFolder", "Work ").Single())
            ' With nothing selected there is no box and no folder; the reload finds a single
            ' Reports.
            Assert.Empty(Click(f, "btnAddSub", "Reports"))
            Tree(f).SelectedNode = Tree(f).Nodes(0)
            Assert.Empty(Click(f, "btnAddSub", "Reports"))
            Assert.Empty(Click(f, "btnAddSub", "Plans"))
            Assert.Contains("You must first remove all Sub Folders", Click(f, "btnRemoveFolder").Single())
            Assert.Empty(Click(f, "btnAddFolder", "Home"))
            Tree(f).SelectedNode = Tree(f).Nodes(0).Nodes(1)    ' a sub-folder (Plans): a new one goes beside it
            Assert.Empty(Click(f, "btnAddSub", "Q1"))
            Assert.Contains("You must first remove all Sub Folders", Click(f, "btnRemoveFolder").Single())
            Tree(f).SelectedNode = Tree(f).Nodes(1)
            ' Home has no sub-folders, so it is removed without a box.
            Assert.Empty(Click(f, "btnRemoveFolder"))
            f.Close()
        Finally
            f.Dispose()
        End Try
        ' The next window gets them back from the service, and removes each.
        f = Shown()
        Try
            Dim work As TreeNode = Tree(f).Nodes.Cast(Of TreeNode)().Single()
            Assert.Equal("Work", work.Text)
            Assert.Equal({"Reports", "Plans", "Q1"}, work.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Tree(f).SelectedNode = work
            ' Remove Sub with the top folder selected removes nothing.
            Click(f, "btnRemoveSub")
            Assert.Equal(3, work.Nodes.Count)
            ' The node list is copied first, since each removal changes work.Nodes during the
            ' loop.
            For Each n As TreeNode In work.Nodes.Cast(Of TreeNode)().ToList()
                Tree(f).SelectedNode = n
                Click(f, "btnRemoveSub")
            Next
            Assert.Equal(0, work.Nodes.Count)
            Tree(f).SelectedNode = work
            Assert.Empty(Click(f, "btnRemoveFolder"))
            Assert.Equal(0, Tree(f).Nodes.Count)
            f.Close()
        Finally
            f.Dispose()
        End Try
        f = Shown()
        ' The service returns no folders once all of them are removed.
        Assert.Equal(0, Tree(f).Nodes.Count)
        f.Dispose()
    End Sub
End Class
