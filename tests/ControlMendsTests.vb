Imports System.IO

''' <summary>
''' Places where the first commit's parts did not meet, each through a real TaskAssistant.
''' </summary>
Public Class ControlMendsTests

    Private Const sTwoRootsTree As String =
        "Edit parcels" & vbLf & "  Prepare map" & vbLf & "    Zoom to area of interest" & vbLf & "    Check layer visibility" & vbLf &
        "  Edit boundaries" & vbLf & "Quality control" & vbLf & "  Buffer edited parcels" & vbLf

    Private Shared Function OpenTwoRoots() As TestHost
        Dim host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
        host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
        host.TA.TreeView.ExpandAll()
        Return host
    End Function

    Private Shared Function NodeOf(ByVal host As TestHost, ByVal sText As String) As TreeNode
        Return host.TA.Steps.Cast(Of StepInfo)().Single(Function(s) s.Name = sText).TreeNode
    End Function

    Private Shared Function Invoke(ByVal target As Object, ByVal sMethod As String, ByVal args As Object) As Object()
        Dim aArgs As Object() = {args}
        target.GetType().GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, aArgs)
        Application.DoEvents()
        Return aArgs
    End Function

    ''' <summary>
    ''' A right mouse press on the node (Nothing: on empty space); the context menu items act on it.
    ''' </summary>
    Private Shared Sub RightClick(ByVal host As TestHost, ByVal sText As String)
        Dim pt As New Drawing.Point(2, host.TA.TreeView.Height - 4)
        If sText IsNot Nothing Then pt = NodeOf(host, sText).Bounds.Location + New Drawing.Size(2, 2)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(host.TA.tvwsteps, New Object() {New MouseEventArgs(MouseButtons.Right, 1, pt.X, pt.Y, 0)})
    End Sub

    Private Shared Sub ToolbarClick(ByVal host As TestHost, ByVal item As ToolStripItem)
        Assert.True(item.Enabled, item.Name)
        Invoke(host.TA.tbarTaskAssistant, "OnItemClicked", New ToolStripItemClickedEventArgs(item))
    End Sub

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim tEnd As DateTime = DateTime.Now.AddSeconds(3)
        While Not condition() AndAlso DateTime.Now < tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub UpdateStep_RaisesStepUpdated()
        Using host As TestHost = OpenTwoRoots()
            Dim updated As New List(Of String)
            AddHandler host.TA.StepUpdated, Sub(sender, e) updated.Add(e.StepInfo.Name)
            Dim pStep As StepInfo = CType(NodeOf(host, "Edit boundaries").Tag, StepInfo)
            pStep.Name = "Edit lines"
            Assert.True(host.TA.UpdateStep(pStep))
            Assert.Equal({"Edit lines"}, updated)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClick_TogglesTheStep_UnlessTheClickWasOnItsCheckbox()
        Using host As TestHost = OpenTwoRoots()
            Dim node As TreeNode = NodeOf(host, "Prepare map")
            host.TA.TreeView.SelectedNode = node
            For Each iOffset As Integer In {2, -25}
                Invoke(host.TA.tvwsteps, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, node.Bounds.Left + iOffset, node.Bounds.Top + 2))
                Invoke(host.TA.tvwsteps, "WndProc", Message.Create(host.TA.tvwsteps.Handle, &H203, IntPtr.Zero, IntPtr.Zero))
                Assert.False(node.IsExpanded)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub OpenWorkflowXML_UpgradesAnOldFormat_AndReportsAnInvalidOne()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.OK)
            host.TA.OpenWorkflowXML("<?xml version=""1.0""?><root><other/></root>")
            Assert.Equal("", host.TreeText())
            Assert.Equal(1, answerer.Seen.Count)
            host.TA.OpenWorkflowXML(File.ReadAllText(TestHost.DataFile("OldFormat.xml")))
            host.TA.TreeView.ExpandAll()
            Assert.Equal("Old workflow" & vbLf & "  Old step" & vbLf, host.TreeText())
            Assert.Equal(1, answerer.Seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PasteStepWithChildren_KeepsTheWorkflowSettings_AndACopiedRootWhole()
        Using host As TestHost = OpenTwoRoots(), answerer As New DialogAnswerer(DialogResult.Yes)
            RightClick(host, "Quality control")
            host.TA.mnuCopyStep.PerformClick()
            WaitFor(Function() host.TA.mnuPasteStepChildren.Enabled)
            RightClick(host, "Edit boundaries")
            host.TA.mnuPasteStepChildren.PerformClick()
            Assert.True(host.TA.WorkflowItem.LogHistory)
            RightClick(host, Nothing)
            host.TA.mnuPasteStepChildren.PerformClick()
            host.TA.TreeView.ExpandAll()
            Assert.Equal(sTwoRootsTree.Replace("  Edit boundaries" & vbLf, "  Edit boundaries" & vbLf & "  Quality control" & vbLf & "    Buffer edited parcels" & vbLf) &
                         "Quality control" & vbLf & "  Buffer edited parcels" & vbLf, host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub ToolbarCopyAndPasteStep_UseTheSelectedStep()
        Using host As TestHost = OpenTwoRoots()
            RightClick(host, "Edit boundaries")
            host.TA.TreeView.SelectedNode = NodeOf(host, "Buffer edited parcels")
            ToolbarClick(host, host.TA.tbtnCopyStep)
            WaitFor(Function() host.TA.mnuPasteStep.Enabled)
            host.TA.TreeView.SelectedNode = NodeOf(host, "Zoom to area of interest")
            ToolbarClick(host, host.TA.tbtnPasteStep)
            host.TA.TreeView.ExpandAll()
            Assert.Equal(sTwoRootsTree.Replace("    Zoom to area of interest" & vbLf, "    Zoom to area of interest" & vbLf & "    Buffer edited parcels" & vbLf), host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub DeleteStep_OfAStepNotInTheTree_DoesNothing()
        Using host As TestHost = OpenTwoRoots(), answerer As New DialogAnswerer(DialogResult.Yes)
            host.TA.DoDeleteStep(New StepInfo("Loose"))
            Application.DoEvents()
            Assert.Empty(answerer.Seen)
            Assert.Equal(sTwoRootsTree, host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub SavedAuthorWithMarkup_ReadsBack()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        Using host As TestHost = OpenTwoRoots()
            host.TA.WorkflowItem.Author = "R&D <QA>"
            host.TA.SaveWorkflow(sFile)
        End Using
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.OK)
            host.TA.OpenWorkflow(sFile)
            Assert.Equal("R&D <QA>", host.TA.WorkflowItem.Author)
        End Using
    End Sub

End Class
