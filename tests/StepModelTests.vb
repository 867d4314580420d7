' Checks that a step survives the trip through XML, and that tree operations on a workflow give
' what a user would see. The first tests call StepInfo, WorkflowWriter, WorkflowReader and
' DynamicXSLT directly: a step is built from an XML element and written out, and its properties
' string is compared with the one written from the step read back. The region's tests drive a
' TestHost. Each opens a workflow from the test data or a temporary file, applies toolbar buttons,
' context-menu items or label edits, and compares the host's tree text. In that text each nesting
' level adds two spaces of indent and every line ends in a line feed.
Imports System.Text
Imports System.Xml

''' <summary>
''' The step model: a step's elements written by WorkflowWriter read back through the reader's
''' path, the editing-environment rules, and the jobs of the control that go through StepInfo.
''' </summary>
Public Class StepModelTests

    ''' <summary>
    ''' One step that uses each element the reader knows, plus an unknown one. The name carries
    ''' escaped &lt;, &gt; and &amp;, so the writer's escaping is exercised, and the unknown element
    ''' is expected to be skipped without failing the read.
    ''' </summary>
    Private Const sStepXml As String =
        "<task_step><name>Digitize &lt;parcel&gt; &amp; check</name>" &
        "<arcmapcmditem>esriEditor.SketchTool;Editor;Sketch</arcmapcmditem>" &
        "<arcmapgpitem>Analysis Tools;Buffer_analysis</arcmapgpitem>" &
        "<dataframe>Layers</dataframe>" &
        "<layer name=""Parcels"" vertex=""True"" edge=""False"" end=""True"" visible=""True"" selectable=""False"" tochighlight=""True""/>" &
        "<targetlayer layer=""Parcels"" target=""Parcels"" subtype=""Residential"" dataframe=""Layers""/>" &
        "<template layer=""Parcels"" name=""Lot""/>" &
        "<forceproperties>True</forceproperties><unknown>ignored</unknown></task_step>"

    ''' <summary>
    ''' Builds a StepInfo from the root element of the given XML, the same constructor used later on
    ''' nodes selected from a written workflow.
    ''' </summary>
    Private Shared Function StepFromXml(ByVal sXml As String) As StepInfo
        Dim doc As New XmlDocument()
        doc.LoadXml(sXml)
        Return New StepInfo(doc.DocumentElement)
    End Function

    ''' <summary>
    ''' Writes only the step's own properties, indented two spaces. The Boolean chooses between the
    ''' edit-template form and the target-layer form. Comparing two such strings compares everything
    ''' the writer emits for a step.
    ''' </summary>
    Private Shared Function PropertiesXml(ByVal pStep As StepInfo, ByVal bUsingEditTemplates As Boolean) As String
        Dim sb As New StringBuilder()
        pStep.WriteToWorkflowXMLString(sb, bUsingEditTemplates, "  ")
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub WrittenWorkflow_ReadsBackWithItsStepsNestingAndProperties()
        ' A root, one step and one grandchild, so the writer has to nest task_step elements inside
        ' each other.
        Dim tvw As New TreeView()
        Dim pRoot As New StepInfo("Edit parcels")
        pRoot.Description.Description = "Plain text"
        Dim pStep As StepInfo = StepFromXml(sStepXml)
        ' An RTF description with a CRLF inside checks that multi-line rich text comes back
        ' unchanged.
        pStep.Description.Description = "{\rtf1\ansi Line one\par" & vbCrLf & "Line two\par}"
        Dim nodeRoot As TreeNode = tvw.Nodes.Add(pRoot.Name)
        nodeRoot.Tag = pRoot
        Dim nodeStep As TreeNode = nodeRoot.Nodes.Add(pStep.Name)
        nodeStep.Tag = pStep
        nodeStep.Nodes.Add("Child").Tag = New StepInfo("Child")

        Dim sXml As String = New WorkflowWriter().WriteWorkflowToString(nodeRoot, False)

        Dim pReader As New WorkflowReader()
        ' Nothing is passed for the first two arguments. The string must be accepted before
        ' ReadFirstNodeXML returns the first root's name.
        pReader.LoadWorkflowXML(Nothing, Nothing, sXml, False)
        Assert.Equal("Edit parcels", pReader.ReadFirstNodeXML(sXml))
        Dim doc As New XmlDocument()
        doc.LoadXml(sXml)
        ' The written layout puts a top-level step at root/root_task and its descendants in nested
        ' task_step elements.
        Dim xRoot As XmlNode = doc.SelectSingleNode("/root/root_task")
        Dim xStep As XmlNode = xRoot.SelectSingleNode("task_step")
        Assert.Equal("Child", xStep.SelectSingleNode("task_step/name").InnerText)
        Assert.Equal("Plain text", New StepInfo(xRoot).Description.Description)
        Dim pRead As New StepInfo(xStep)
        Assert.Equal(pStep.Name, pRead.Name)
        Assert.Equal(pStep.Description.Description, pRead.Description.Description)
        ' True compares the edit-template form of the properties.
        Assert.Equal(PropertiesXml(pStep, True), PropertiesXml(pRead, True))
        ' The writer without a host writes for editing with templates; without them, the target layer.
        Dim pReadTarget As StepInfo = StepFromXml("<task_step>" & PropertiesXml(pStep, False) & "</task_step>")
        ' The target-layer form must also survive a write and a read.
        Assert.Equal(PropertiesXml(pStep, False), PropertiesXml(pReadTarget, False))
    End Sub

    <Fact>
    Public Sub DynamicXSLT_RewritesOldCommandIdsOnTopOfTheDefaultTransform()
        ' Maps an old command id to its replacement. BuildXSLT adds the rewrite on top of the
        ' default transform file.
        Dim ids As New Specialized.OrderedDictionary()
        ids.Add("OldVendor.ZoomCmd", "NewVendor.ZoomCmd")
        Dim xslt As XmlDocument = New DynamicXSLT(TAConfig.Instance.DefaultTransformFile).BuildXSLT(ids)
        Dim transform As New Xsl.XslCompiledTransform()
        transform.Load(xslt)
        Dim sw As New StringWriter()
        ' The input holds one id that matches, one that doesn't and a diventryform element.
        Using reader As XmlReader = XmlReader.Create(New StringReader(
            "<root><root_task><name>W</name><diventryform>F</diventryform><arcmapcmditem>OldVendor.ZoomCmd;Tools;Zoom</arcmapcmditem>" &
            "<arcmapcmditem>Other.Cmd;Tools;Other</arcmapcmditem></root_task></root>"))
            transform.Transform(reader, Nothing, sw)
        End Using
        ' Only the id field is replaced, and ';Tools;Zoom' is kept. The other id passes through
        ' unchanged, and the default transform drops diventryform.
        Assert.Contains("<arcmapcmditem>NewVendor.ZoomCmd;Tools;Zoom</arcmapcmditem>", sw.ToString())
        Assert.Contains("<arcmapcmditem>Other.Cmd;Tools;Other</arcmapcmditem>", sw.ToString())
        Assert.DoesNotContain("diventryform", sw.ToString())
    End Sub

#Region "Jobs through the control"

    ''' <summary>
    ''' Selects the node, then pumps messages so that work queued by the selection is done before
    ''' the caller's next step.
    ''' </summary>
    Private Shared Sub SelectNode(ByVal host As TestHost, ByVal sText As String)
        host.TA.TreeView.SelectedNode = host.NodeOf(sText)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub OpenWorkflow_ShowsTheRootTasksWithTheirNestedSteps()
        Using host As TestHost = TestHost.OpenTwoRoots()
            Assert.Equal(TestHost.TwoRootsTree, host.TreeText())
            Assert.Equal("Edit parcels", host.TA.WorkflowItem.Title)
        End Using
    End Sub

    <Fact>
    Public Sub SaveFromTheToolbar_ThenOpen_GivesTheSameStepsAndProperties()
        ' The returned path holds MapSteps.xml's content and may be overwritten, which the save
        ' below needs.
        Dim sFile As String = TestHost.TempFile("MapSteps.xml")
        Dim sBefore As String
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            ' With classic snapping, the file's target layer is kept and shows in the step's text.
            host.ClassicSnapping = True
            host.TA.OpenWorkflow(sFile)
            ' This text of the step is the fingerprint compared after reopening.
            sBefore = host.StepOf("Draw parcels").ToStringInternal(False, True)
            Assert.Contains("Style: Help", sBefore)
            Assert.Contains("Target layer: Parcels", sBefore)
            ' The root's new name contains & and <, so the save must escape it and the reopen must
            ' unescape it.
            host.TA.RenameStep(CType(host.TA.TreeView.Nodes(0).Tag, StepInfo), "Map & <workflow>")
            ' The toolbar save is expected to show exactly one dialog, answered OK.
            Using answerer As New DialogAnswerer(DialogResult.OK)
                host.ToolbarClick(host.TA.tbtnSave)
                Assert.Single(answerer.Seen)
            End Using
        End Using
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.ClassicSnapping = True
            host.TA.OpenWorkflow(sFile)
            Assert.Equal("Map & <workflow>" & vbLf & "  Draw parcels" & vbLf, host.TreeText())
            Assert.Equal(sBefore, host.StepOf("Draw parcels").ToStringInternal(False, True))
            ' The root's description is read back with the rest of the workflow.
            Assert.Equal("Steps that set the map.", CType(host.TA.TreeView.Nodes(0).Tag, StepInfo).Description.Description)
        End Using
    End Sub

    <Fact>
    Public Sub OpenInDesign_ShowsWhatTheEditingEnvironmentDoesNotSupport_AndSaveLeavesItOut()
        Dim sFile As String = TestHost.TempFile("MapSteps.xml")
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            ' With edit templates on, the file's target layer and classic snapping are things this
            ' environment does not support.
            host.EditTemplates = True
            host.TA.OpenWorkflow(sFile)
            host.TA.TreeView.ExpandAll()
            Dim nodes As TreeNodeCollection = host.TA.TreeView.Nodes
            ' Opening adds a read-only warning root before the workflow's own root. Its first
            ' linked step is that root's StepInfo.
            Assert.Equal(2, nodes.Count)
            Dim pWarning As StepInfo = CType(nodes(0).Tag, StepInfo)
            Assert.True(pWarning.ReadOnly)
            Assert.Same(nodes(1).Tag, pWarning.LinkedSteps(0))
            Dim nodeStep As TreeNode = host.NodeOf("Draw parcels")
            ' Each unsupported setting appears as a child node under the step, and the step's
            ' TargetLayer is cleared.
            Assert.Equal(2, nodeStep.Nodes.Count)
            Assert.Contains("Target layer", nodeStep.Nodes(0).Text)
            Assert.Contains("Snapping on layer Parcels", nodeStep.Nodes(1).Text)
            Assert.Null(CType(nodeStep.Tag, StepInfo).TargetLayer)
            host.TA.SaveWorkflow(sFile)
        End Using
        ' Reopened with classic snapping, the saved file shows no warning root and no target
        ' layer, because the save left them out.
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.ClassicSnapping = True
            host.TA.OpenWorkflow(sFile)
            host.TA.TreeView.ExpandAll()
            Assert.Equal("Map workflow" & vbLf & "  Draw parcels" & vbLf, host.TreeText())
            Assert.DoesNotContain("Target layer", host.StepOf("Draw parcels").ToStringInternal(False, True))
        End Using
    End Sub

    <Fact>
    Public Sub NewWorkflowAndNewStep_FromTheToolbar()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.ToolbarClick(host.TA.tbtnNew)
            Assert.Equal("Workflow" & vbLf, host.TreeText())
            ' The new step goes under the first root. It is selected and starts in label edit,
            ' with its node text equal to the step's name.
            host.ToolbarClick(host.TA.tbtnNewStep)
            Dim nodeNew As TreeNode = host.TA.TreeView.Nodes(0).Nodes(0)
            Assert.Same(nodeNew, host.TA.TreeView.SelectedNode)
            Assert.Equal(nodeNew.Text, CType(nodeNew.Tag, StepInfo).Name)
            Assert.True(nodeNew.IsEditing)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAndRenameStep_FromTheContextMenu()
        Using host As TestHost = TestHost.OpenTwoRoots()
            host.RightClick("Edit boundaries")
            host.TA.mnuDeleteStep.PerformClick()
            host.RightClick("Prepare map")
            host.TA.mnuRenameStep.PerformClick()
            Dim nodeEdit As TreeNode = host.TA.TreeView.SelectedNode
            Assert.True(nodeEdit.IsEditing)
            ' The label editor is the TextBox the TreeView hosts while editing. Setting its text
            ' and calling EndEdit with False, meaning not cancelled, commits the new name.
            host.TA.TreeView.Controls.OfType(Of TextBox)().First().Text = "Set up map"
            nodeEdit.EndEdit(False)
            Application.DoEvents()
            ' In the expected tree Edit boundaries' line is gone and Prepare map is renamed. The
            ' step's Name follows the label.
            Assert.Equal(TestHost.TwoRootsTree.Replace("  Edit boundaries" & vbLf, "").Replace("Prepare map", "Set up map"), host.TreeText())
            Assert.Equal("Set up map", CType(nodeEdit.Tag, StepInfo).Name)
        End Using
    End Sub

    <Fact>
    Public Sub MoveStep_UpDownLeftRight_FromTheToolbar()
        Using host As TestHost = TestHost.OpenTwoRoots()
            ' Check layer visibility is the second child of Prepare map.
            SelectNode(host, "Check layer visibility")
            host.ToolbarClick(host.TA.tbtnMoveStepUp)
            ' Up swaps it with Zoom to area of interest, and Down swaps them back.
            Assert.Equal(TestHost.TwoRootsTree.Replace("    Zoom to area of interest" & vbLf, "").Replace("    Check layer visibility" & vbLf, "    Check layer visibility" & vbLf & "    Zoom to area of interest" & vbLf), host.TreeText())
            host.ToolbarClick(host.TA.tbtnMoveStepDown)
            Assert.Equal(TestHost.TwoRootsTree, host.TreeText())
            ' Left moves it out to become a sibling of Prepare map, placed just before Edit
            ' boundaries. Right puts it back as the last child of Prepare map, which gives the
            ' original tree.
            host.ToolbarClick(host.TA.tbtnMoveStepLeft)
            Assert.Equal(TestHost.TwoRootsTree.Replace("    Check layer visibility" & vbLf, "").Replace("  Edit boundaries", "  Check layer visibility" & vbLf & "  Edit boundaries"), host.TreeText())
            host.ToolbarClick(host.TA.tbtnMoveStepRight)
            Assert.Equal(TestHost.TwoRootsTree, host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub MoveLeftToTheTop_DropsTheStepsMapProperties()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.ClassicSnapping = True
            host.TA.OpenWorkflow(TestHost.DataFile("MapSteps.xml"))
            SelectNode(host, "Draw parcels")
            Using answerer As New DialogAnswerer(DialogResult.Yes)
                ' Moving a step to the top level asks one question, answered Yes. The step's data
                ' frame, layers and target layer are then cleared.
                host.ToolbarClick(host.TA.tbtnMoveStepLeft)
                Assert.Single(answerer.Seen)
            End Using
            Assert.Equal("Map workflow" & vbLf & "Draw parcels" & vbLf, host.TreeText())
            Dim pStep As StepInfo = host.StepOf("Draw parcels")
            Assert.Equal("", pStep.DataFrame)
            Assert.Empty(pStep.LayerInfo)
            Assert.Null(pStep.TargetLayer)
        End Using
    End Sub

    <Fact>
    Public Sub CopyStep_PasteWithAndWithoutChildren_FromTheContextMenu()
        Using host As TestHost = TestHost.OpenTwoRoots()
            host.RightClick("Prepare map")
            host.TA.mnuCopyStep.PerformClick()
            ' Paste is not checked at once; WaitFor polls until the paste item becomes enabled
            ' after the copy.
            TestHost.WaitFor(Function() host.TA.mnuPasteStep.Enabled)
            Assert.True(host.TA.mnuPasteStepChildren.Enabled)
            host.RightClick("Edit boundaries")
            ' Paste adds the copy alone after the right-clicked step, and paste-with-children adds
            ' it with its two children. Both go directly after Edit boundaries, so the later, full
            ' copy comes first and the childless copy ends up last.
            host.TA.mnuPasteStep.PerformClick()
            host.RightClick("Edit boundaries")
            host.TA.mnuPasteStepChildren.PerformClick()
            host.TA.TreeView.ExpandAll()
            Assert.Equal(TestHost.TwoRootsTree.Replace("  Edit boundaries" & vbLf,
                "  Edit boundaries" & vbLf & "  Prepare map" & vbLf & "    Zoom to area of interest" & vbLf & "    Check layer visibility" & vbLf & "  Prepare map" & vbLf),
                host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub CopyWorkflow_PastesIntoAnEmptyControl()
        Using host As TestHost = TestHost.OpenTwoRoots()
            host.TA.mnuCopyWorkflow.PerformClick()
            host.TA.ClearAllSteps()
            TestHost.WaitFor(Function() host.TA.mnuPasteWorkflow.Enabled)
            ' Nothing stands for a right-click on empty space, since the tree is empty after
            ' ClearAllSteps.
            host.RightClick(Nothing)
            host.TA.mnuPasteWorkflow.PerformClick()
            host.TA.TreeView.ExpandAll()
            Assert.Equal(TestHost.TwoRootsTree, host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub CloseWorkflowAndCloseAll_FromTheContextMenu()
        Using host As TestHost = TestHost.OpenTwoRoots()
            ' Close-workflow closes the root that holds the clicked step. Buffer edited parcels is
            ' under Quality control, so only the text before that root remains.
            host.RightClick("Buffer edited parcels")
            host.TA.mnuCloseWorkflow.PerformClick()
            Assert.Equal(TestHost.TwoRootsTree.Substring(0, TestHost.TwoRootsTree.IndexOf("Quality control")), host.TreeText())
            ' Close-all empties the tree and clears the file name.
            host.TA.mnuCloseAllWorkflows.PerformClick()
            Assert.Equal("", host.TreeText())
            Assert.Equal("", host.TA.WorkflowItem.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub OpenOldFormatWorkflow_UpgradesIt()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.DataFile("OldFormat.xml"))
            host.TA.TreeView.ExpandAll()
            Assert.Equal("Old workflow" & vbLf & "  Old step" & vbLf, host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub SaveUnderAnotherName_PutsThePreviousFileInTheRecentList()
        ' Two fresh temporary paths.
        Dim sFirst As String = TestHost.TempFile(Nothing)
        Dim sSecond As String = TestHost.TempFile(Nothing)
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.ToolbarClick(host.TA.tbtnNew)
            host.TA.SaveWorkflow(sFirst)
            ' After saving under the second name, it becomes the current file and the first name
            ' appears in the recent-workflows menu.
            host.TA.SaveWorkflow(sSecond)
            Assert.Equal(sSecond, host.TA.WorkflowItem.FileName)
            Assert.Contains(host.TA.mnuRecentWorkflow.MenuItems.Cast(Of MenuItem)(), Function(m) m.Text.Contains(Path.GetFileName(sFirst)))
        End Using
    End Sub

    <Fact>
    Public Sub ResetStep_UnderEnforcedOrder_MakesItTheNextStepAndIgnoresTheFollowingOnes()
        Using host As TestHost = TestHost.OpenTwoRoots()
            host.TA.EnforceStepOrder = True
            Dim pStep As StepInfo = host.StepOf("Prepare map")
            ' Marked executed by hand, so there is a status for reset to undo.
            pStep.Status = StepInfo.enumStepStatus.enumStepExecuted
            SelectNode(host, "Prepare map")
            host.RightClick("Prepare map")
            ' ContextMenu.OnPopup is protected, so it is called through reflection. That computes
            ' the items' enabled state for the selection, as if the menu were shown.
            GetType(ContextMenu).GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(host.TA.ctxmenuWorkflow, New Object() {EventArgs.Empty})
            Assert.True(host.TA.mnuResetStep.Enabled)
            host.TA.mnuResetStep.PerformClick()
            ' After reset the step is not executed and is to be evaluated. Its child, Edit
            ' boundaries and the whole second root are expected to be ignored, while Edit parcels,
            ' which comes before it, stays evaluated.
            Assert.Equal(StepInfo.enumStepStatus.enumNotExecuted, pStep.Status)
            Assert.Equal(StepInfo.enumStepEvaluation.enumEvaluate, pStep.Evaluation)
            For Each sText As String In {"Zoom to area of interest", "Edit boundaries", "Quality control", "Buffer edited parcels"}
                Assert.Equal(StepInfo.enumStepEvaluation.enumIgnore, host.StepOf(sText).Evaluation)
            Next
            Assert.Equal(StepInfo.enumStepEvaluation.enumEvaluate, host.StepOf("Edit parcels").Evaluation)
        End Using
    End Sub

#End Region

End Class
