' Runs a real TaskAssistant through TestHost at points where separate parts of the control meet:
' events raised after an update, double-click handling, XML upgrade and error reporting, copy and
' paste through the clipboard, saving, reopening, moving and closing. Most tests start from
' TestHost.OpenTwoRoots and compare the tree's indented text with TwoRootsTree after a Replace
' that inserts the expected lines. Message boxes and file dialogs are answered by a DialogAnswerer
' whose Seen list counts them. Paste items depend on the clipboard, so tests wait for them with
' WaitFor before clicking.
Imports System.IO

''' <summary>
''' Places where the first commit's parts did not meet, each through a real TaskAssistant.
''' </summary>
Public Class ControlMendsTests

    <Fact>
    Public Sub UpdateStep_RaisesStepUpdated()
        Using host As TestHost = TestHost.OpenTwoRoots()
            Dim updated As New List(Of String)
            AddHandler host.TA.StepUpdated, Sub(sender, e) updated.Add(e.StepInfo.Name)
            ' The node's Tag holds its StepInfo; renaming it and calling UpdateStep must raise
            ' StepUpdated once, with the new name.
            Dim pStep As StepInfo = CType(host.NodeOf("Edit boundaries").Tag, StepInfo)
            pStep.Name = "Edit lines"
            Assert.True(host.TA.UpdateStep(pStep))
            Assert.Equal({"Edit lines"}, updated)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClick_TogglesTheStep_UnlessTheClickWasOnItsCheckbox()
        Using host As TestHost = TestHost.OpenTwoRoots()
            Dim node As TreeNode = host.NodeOf("Prepare map")
            host.TA.TreeView.SelectedNode = node
            ' The offsets 2 and -25 from the node's left edge put the first click on its label and
            ' the second to the left of it, where the checkbox sits.
            For Each iOffset As Integer In {2, -25}
                TestHost.Raise(host.TA.tvwsteps, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, node.Bounds.Left + iOffset, node.Bounds.Top + 2))
                ' &H203 is the left-button double-click message, sent straight to the tree's
                ' WndProc after the click so the control sees a real double-click.
                TestHost.Raise(host.TA.tvwsteps, "WndProc", Message.Create(host.TA.tvwsteps.Handle, &H203, IntPtr.Zero, IntPtr.Zero))
                Assert.False(node.IsExpanded)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub OpenWorkflowXML_UpgradesAnOldFormat_AndReportsAnInvalidOne()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.OK)
            ' A root with no workflow in it is reported in one dialog and leaves the tree empty.
            host.TA.OpenWorkflowXML("<?xml version=""1.0""?><root><other/></root>")
            Assert.Equal("", host.TreeText())
            Assert.Equal(1, answerer.Seen.Count)
            ' The old-format file opens upgraded with no further dialog, so the count stays at 1.
            host.TA.OpenWorkflowXML(File.ReadAllText(TestHost.DataFile("OldFormat.xml")))
            host.TA.TreeView.ExpandAll()
            Assert.Equal("Old workflow" & vbLf & "  Old step" & vbLf, host.TreeText())
            Assert.Equal(1, answerer.Seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PasteStepWithChildren_KeepsTheWorkflowSettings_AndACopiedRootWhole()
        Using host As TestHost = TestHost.OpenTwoRoots(), answerer As New DialogAnswerer(DialogResult.Yes)
            host.RightClick("Quality control")
            host.TA.mnuCopyStep.PerformClick()
            ' The paste item enables once the control sees the copied step on the clipboard, so
            ' the test waits before pasting.
            TestHost.WaitFor(Function() host.TA.mnuPasteStepChildren.Enabled)
            host.RightClick("Edit boundaries")
            host.TA.mnuPasteStepChildren.PerformClick()
            ' Pasting children under Edit boundaries must leave the workflow's LogHistory setting
            ' on.
            Assert.True(host.TA.WorkflowItem.LogHistory)
            ' Right-clicking empty space pastes the copied root again, whole, as a new last root.
            host.RightClick(Nothing)
            host.TA.mnuPasteStepChildren.PerformClick()
            host.TA.TreeView.ExpandAll()
            Assert.Equal(TestHost.TwoRootsTree.Replace("  Edit boundaries" & vbLf, "  Edit boundaries" & vbLf & "  Quality control" & vbLf & "    Buffer edited parcels" & vbLf) &
                         "Quality control" & vbLf & "  Buffer edited parcels" & vbLf, host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub PasteBesideAStep_KeepsTheStepsInOrder_AndReportsBrokenXml()
        Using host As TestHost = TestHost.OpenTwoRoots(), answerer As New DialogAnswerer(DialogResult.OK)
            ' Two sibling task_step elements pasted beside Prepare map come in as A then B, ahead
            ' of Edit boundaries, in the clipboard's order.
            Clipboard.SetDataObject("<?xml version=""1.0""?><root><task_step><name>A</name></task_step><task_step><name>B</name></task_step></root>")
            TestHost.WaitFor(Function() host.TA.mnuPasteStepChildren.Enabled)
            host.RightClick("Prepare map")
            host.TA.mnuPasteStepChildren.PerformClick()
            host.TA.TreeView.ExpandAll()
            Assert.Equal(TestHost.TwoRootsTree.Replace("  Edit boundaries" & vbLf, "  A" & vbLf & "  B" & vbLf & "  Edit boundaries" & vbLf), host.TreeText())
            Assert.Empty(answerer.Seen)
            ' Truncated XML is reported in one dialog and pastes nothing.
            Clipboard.SetDataObject("<?xml version=""1.0""?><root><task_step>")
            host.RightClick("A")
            host.TA.mnuPasteStep.PerformClick()
            Assert.Single(answerer.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub FailedSave_LeavesTheFileAsItWas_AndTheWorkflowChanged()
        Dim sFile As String = TestHost.TempFile("TwoRoots.xml")
        ' Each failed save is reported (OK); Close All then asks to save the changes (Cancel).
        Dim eAnswers As New Queue(Of DialogResult)({DialogResult.OK, DialogResult.Cancel, DialogResult.OK, DialogResult.Cancel})
        Using host As TestHost = TestHost.OpenTwoRoots(), answerer As New DialogAnswerer(Function(f) eAnswers.Dequeue())
            host.TA.TreeView.SelectedNode = host.NodeOf("Edit boundaries")
            ' Adding a step marks the workflow as changed, so Close All later asks to save.
            host.ToolbarClick(host.TA.tbtnNewStep)
            ' A node the host added with no step, out of sight (it can't be drawn), can't be written.
            host.NodeOf("Quality control").Collapse()
            host.NodeOf("Quality control").Nodes.Add("Not a step")
            ' Saving to the temp file fails on the node without a step; the answers queue supplies
            ' OK for the report.
            host.TA.SaveWorkflow(sFile)
            host.TA.mnuCloseAllWorkflows.PerformClick()
            ' Points the workflow back at the temp file and retries through the toolbar Save,
            ' which fails the same way.
            host.TA.WorkflowItem.FileName = sFile
            host.ToolbarClick(host.TA.tbtnSave)
            host.TA.mnuCloseAllWorkflows.PerformClick()
            ' Two failure reports and two save prompts make four dialogs.
            Assert.Equal(4, answerer.Seen.Count)
            ' Other tests' style changes reach this control through the shared style manager.
            host.NodeOf("Not a step").Remove()
        End Using
        ' Read after the host is gone: the temp file's text still matches the original data file.
        Assert.Equal(File.ReadAllText(TestHost.DataFile("TwoRoots.xml")), File.ReadAllText(sFile))
    End Sub

    <Fact>
    Public Sub ToolbarCopyAndPasteStep_UseTheSelectedStep()
        Using host As TestHost = TestHost.OpenTwoRoots()
            host.RightClick("Edit boundaries")
            host.TA.TreeView.SelectedNode = host.NodeOf("Buffer edited parcels")
            host.ToolbarClick(host.TA.tbtnCopyStep)
            TestHost.WaitFor(Function() host.TA.mnuPasteStep.Enabled)
            host.TA.TreeView.SelectedNode = host.NodeOf("Zoom to area of interest")
            host.ToolbarClick(host.TA.tbtnPasteStep)
            host.TA.TreeView.ExpandAll()
            Assert.Equal(TestHost.TwoRootsTree.Replace("    Zoom to area of interest" & vbLf, "    Zoom to area of interest" & vbLf & "    Buffer edited parcels" & vbLf), host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub SavedAuthorWithMarkup_ReadsBack()
        ' A fresh temp path each run, so no earlier file is read back.
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        Using host As TestHost = TestHost.OpenTwoRoots()
            ' The ampersand and angle brackets have to be escaped on save and restored on read for
            ' the author to come back unchanged.
            host.TA.WorkflowItem.Author = "R&D <QA>"
            host.TA.SaveWorkflow(sFile)
        End Using
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.OK)
            host.TA.OpenWorkflow(sFile)
            Assert.Equal("R&D <QA>", host.TA.WorkflowItem.Author)
        End Using
    End Sub

    <Fact>
    Public Sub MoveRight_BesideTheReadOnlyRoot_GoesUnderTheStepBeyondIt()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.ExampleFile("SampleWorkflow.xml"))
            ' In the sample workflow the first root is read-only, so moving Edit parcels right
            ' places it under Quality control instead.
            Assert.True(CType(host.TA.TreeView.Nodes(0).Tag, StepInfo).ReadOnly)
            host.TA.TreeView.SelectedNode = host.NodeOf("Edit parcels")
            host.ToolbarClick(host.TA.tbtnMoveStepRight)
            Assert.Same(host.NodeOf("Quality control"), host.NodeOf("Edit parcels").Parent)
        End Using
    End Sub

    <Fact>
    Public Sub CloseAll_SaveAsCancelled_KeepsTheChangedWorkflow()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            ' A new workflow with one new step; Close All is answered Yes to saving, then the Save
            ' As is cancelled.
            host.ToolbarClick(host.TA.tbtnNew)
            host.ToolbarClick(host.TA.tbtnNewStep)
            ' Yes to saving the changes, then Cancel in the Save As dialog.
            Dim eAnswers As New Queue(Of DialogResult)({DialogResult.Yes, DialogResult.Cancel})
            Using answerer As New DialogAnswerer(Function(f) eAnswers.Dequeue())
                host.TA.mnuCloseAllWorkflows.PerformClick()
                Assert.Equal(2, answerer.Seen.Count)
            End Using
            ' The workflow stays open with its one added step.
            Assert.Equal(1, host.TA.TreeView.Nodes(0).Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OldFormatNotUpgraded_IsNeitherTheWorkflowsFileNorRecent()
        ' AutoTranslateWorkflows is shared configuration, so it is turned off here and restored in
        ' the Finally.
        Dim bOldAutoTranslate As Boolean = TAConfig.Instance.AutoTranslateWorkflows
        TAConfig.Instance.AutoTranslateWorkflows = False
        Try
            Using host As TestHost = TestHost.OpenTwoRoots(), answerer As New DialogAnswerer(DialogResult.No)
                Dim sFile As String = TestHost.TempFile("OldFormat.xml")
                ' Declining the upgrade keeps the already open workflow's file name and keeps the
                ' old file out of the recent list.
                host.TA.OpenWorkflow(sFile)
                Assert.Single(answerer.Seen)
                Assert.Equal(TestHost.DataFile("TwoRoots.xml"), host.TA.WorkflowItem.FileName)
                Assert.DoesNotContain(host.TA.mnuRecentWorkflow.MenuItems.Cast(Of MenuItem)(), Function(m) m.Text.EndsWith(sFile))
            End Using
        Finally
            TAConfig.Instance.AutoTranslateWorkflows = bOldAutoTranslate
        End Try
    End Sub

End Class
