' Drives a real TaskAssistant inside a TestHost the way a user would, by clicking menu items,
' raising tree events through TestHost.Raise on the control's protected On... handlers, and
' clicking the validation list's toolbar. Each test builds its own host in a Using block and
' usually opens TwoRoots.xml from the test data folder. It then acts and checks either the tree
' written out as indented text or the control's menu, toolbar and mode state. Tooltip forms are
' read through reflection, and dialogs are answered by a DialogAnswerer scoped around the call
' that opens them. Application.DoEvents is called where the control's reaction arrives through the
' message queue rather than in the same call.
Imports Res = Esri.Apf.Apps.TaskAssistantSDK.My.Resources.Resources

''' <summary>
''' The control's jobs started from its menu, its tree (drops, hover, keys) and the validation
''' list, each through a real TaskAssistant.
''' </summary>
Public Class ControlJobsTests

    ''' <summary>
    ''' A single root named Pasted holding one step; the same text is both opened and dropped, so
    ''' the expected tree text is "Pasted" followed by "  Only step", each ending in vbLf.
    ''' </summary>
    Private Const sOneStepXml As String =
        "<?xml version=""1.0""?><root><root_task><name>Pasted</name><task_step><name>Only step</name></task_step></root_task></root>"

    ''' <summary>
    ''' Expands every node before reading TreeText, so the asserted text covers nested steps
    ''' whatever state the workflow opened in.
    ''' </summary>
    Private Shared Function Expanded(ByVal host As TestHost) As String
        host.TA.TreeView.ExpandAll()
        Return host.TreeText()
    End Function

    ''' <summary>
    ''' The control's tooltip popup of that name (a private field).
    ''' </summary>
    Private Shared Function TooltipOf(ByVal host As TestHost, ByVal sName As String) As Form
        ' Looks the member up with GetProperty using NonPublic and Instance flags and casts the
        ' value to Form; a name that matches no property gives Nothing, and the GetValue call then
        ' throws.
        Return GetType(TaskAssistant).GetProperty(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(host.TA)
    End Function

    Private Shared Function Drop(ByVal host As TestHost, ByVal data As DataObject) As DragDropEffects
        ' Allows only Copy, with None as the starting effect, at point (10,10) and with no key
        ' state; the control's DragEnter handler decides whether Effect becomes Copy.
        Dim e As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.None)
        TestHost.Raise(host.TA.tvwsteps, "OnDragEnter", e)
        ' The drop is raised only when DragEnter accepted the data, as in a real drag; the
        ' returned effect tells the test whether the data was taken.
        If e.Effect = DragDropEffects.Copy Then TestHost.Raise(host.TA.tvwsteps, "OnDragDrop", e)
        Return e.Effect
    End Function

    <Fact>
    Public Sub OpenWorkflowXML_ReplacesTheTree()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            ' Opening XML text replaces the two-root workflow loaded just before, so only the
            ' pasted root remains and the title follows its name.
            host.TA.OpenWorkflowXML(sOneStepXml)
            Assert.Equal("Pasted" & vbLf & "  Only step" & vbLf, Expanded(host))
            Assert.Equal("Pasted", host.TA.WorkflowItem.Title)
        End Using
    End Sub

    <Fact>
    Public Sub DropFilesAndXmlText_AppendsThem_ButPlainTextIsRefused()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Dim files As New DataObject()
            ' A file list drop appends the roots read from TwoRoots.xml; the XML text dropped next
            ' adds its root after them.
            files.SetData(DataFormats.FileDrop, New String() {TestHost.DataFile("TwoRoots.xml")})
            Assert.Equal(DragDropEffects.Copy, Drop(host, files))
            Assert.Equal(DragDropEffects.Copy, Drop(host, New DataObject(DataFormats.Text, sOneStepXml)))
            ' Text that is not workflow XML leaves Effect at None, so nothing is dropped and the
            ' tree gains nothing.
            Assert.Equal(DragDropEffects.None, Drop(host, New DataObject(DataFormats.Text, "Pasted")))
            Assert.Equal(TestHost.TwoRootsTree & "Pasted" & vbLf & "  Only step" & vbLf, Expanded(host))
            ' The workflow's file name comes from the dropped file and is not changed by the later
            ' text drop.
            Assert.Equal(TestHost.DataFile("TwoRoots.xml"), host.TA.WorkflowItem.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub DropInViewOnlyMode_IsRefused()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeViewOnly)
            ' In view-only mode even valid workflow XML is refused and the tree stays empty.
            Assert.Equal(DragDropEffects.None, Drop(host, New DataObject(DataFormats.Text, sOneStepXml)))
            Assert.Equal("", host.TreeText())
        End Using
    End Sub

    <Fact>
    Public Sub RecentEntry_ReopensThatWorkflow()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            ' Closing all workflows empties the tree but leaves the file in the recent list, whose
            ' first entry is then clicked to reopen it.
            host.TA.mnuCloseAllWorkflows.PerformClick()
            Assert.Equal("", host.TreeText())
            Dim item As MenuItem = host.TA.mnuRecentWorkflow.MenuItems(0)
            Assert.EndsWith("TwoRoots.xml", item.Text)
            item.PerformClick()
            Assert.Equal(TestHost.TwoRootsTree, Expanded(host))
        End Using
    End Sub

    <Fact>
    Public Sub HoverOverAStep_RaisesShowStepHelp_AndShowsItsDescription()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            ' Tooltips must be on for the hover to open the description form.
            host.TA.ShowTooltips = True
            Dim pAsked As New List(Of String)
            AddHandler host.TA.ShowStepHelp, Sub(sender, e) pAsked.Add(e.StepInfo.Name)
            ' Raising the protected hover handler runs the control's own code, so both the
            ' ShowStepHelp event and the tooltip come from it.
            TestHost.Raise(host.TA.tvwsteps, "OnNodeMouseHover", New TreeNodeMouseHoverEventArgs(host.NodeOf("Edit parcels")))
            Assert.Equal({"Edit parcels"}, pAsked)
            Dim frm As Esri.Apf.Windows.InfoForm = TooltipOf(host, "frmDescTooltip")
            Assert.True(frm.Visible)
            Assert.Equal("Workflow for editing parcel boundaries.", frm.Message)
            ' Closes the tooltip forms before the host is disposed.
            host.TA.HideTooltips(True)
        End Using
    End Sub

    <Fact>
    Public Sub HoverOverAnIgnoredStep_ShowsWhyItIsDisabled_ThenItsDescription()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            host.TA.ShowTooltips = True
            ' With step order enforced, Edit boundaries counts as disabled, so hovering it opens
            ' the status tooltip first, holding two messages joined by a blank line, while the
            ' description form stays hidden.
            host.TA.EnforceStepOrder = True
            TestHost.Raise(host.TA.tvwsteps, "OnNodeMouseHover", New TreeNodeMouseHoverEventArgs(host.NodeOf("Edit boundaries")))
            Dim frmStatus As Esri.Apf.Windows.TimerForm = TooltipOf(host, "frmStatusTooltip")
            Dim frmDesc As Esri.Apf.Windows.InfoForm = TooltipOf(host, "frmDescTooltip")
            Assert.True(frmStatus.Visible)
            Assert.Equal(Res.sStepDisabledNotExecuted & vbNewLine & vbNewLine & Res.sStepDisabledEnforceOrder, frmStatus.Message)
            Assert.False(frmDesc.Visible)
            ' The status tooltip hides itself after a while; the description takes its place.
            frmStatus.Hide()
            ' Lets the control handle the status form's hiding so that it shows the description
            ' form in its place.
            Application.DoEvents()
            Assert.True(frmDesc.Visible)
            Assert.Equal("Move vertices to the surveyed positions.", frmDesc.Message)
            host.TA.HideTooltips(True)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsCancelled_KeepsTheFolderLastUsed()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            Dim sFolder As String = Path.GetDirectoryName(TestHost.DataFile("TwoRoots.xml"))
            ' The shared last-used folder is set first, so the test can tell whether a cancelled
            ' save changes it.
            TaskAssistantControlGlobal.LastUsedWorkflowPath = sFolder
            ' The answerer's scope covers only this save, so Cancel answers the dialog the save
            ' opens and nothing after it.
            Using answerer As New DialogAnswerer(DialogResult.Cancel)
                host.TA.SaveWorkflow(True, False)
            End Using
            Assert.Equal(sFolder, TaskAssistantControlGlobal.LastUsedWorkflowPath)
        End Using
    End Sub

    <Fact>
    Public Sub ResetWorkflow_FromTheMenu_ClearsExecutedSteps()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            ' With checkboxes and auto-check on, executed steps show as checked; RefreshStep after
            ' each status change brings the node up to date.
            host.TA.ShowCheckBoxes = True
            host.TA.AutoCheckOnSelect = True
            For Each pStep As StepInfo In host.TA.Steps
                pStep.Status = StepInfo.enumStepStatus.enumStepExecuted
                host.TA.RefreshStep(pStep)
            Next
            Assert.True(host.NodeOf("Edit boundaries").Checked)
            ' Reset from the menu puts every step back to not executed and unchecks its node.
            host.TA.mnuResetWorkflow.PerformClick()
            Assert.All(host.TA.Steps.Cast(Of StepInfo)(), Sub(s)
                                                               Assert.Equal(StepInfo.enumStepStatus.enumNotExecuted, s.Status)
                                                               Assert.False(s.TreeNode.Checked)
                                                           End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub HideAndShowToolbar_FromTheMenu()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            ' Each click toggles the toolbar, and the item's text swaps between the show and hide
            ' resource strings.
            host.TA.mnuShowToolbar.PerformClick()
            Assert.False(host.TA.tbarTaskAssistant.Visible)
            Assert.Equal(Res.sToolbarShow, host.TA.mnuShowToolbar.Text)
            host.TA.mnuShowToolbar.PerformClick()
            Assert.True(host.TA.tbarTaskAssistant.Visible)
            Assert.Equal(Res.sToolbarHide, host.TA.mnuShowToolbar.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowCheckBoxesAndAutoCheck_FromTheMenu_CheckAStepTheHostRanOnSelect()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            Assert.False(host.TA.tvwsteps.CheckBoxes)
            host.TA.mnuShowCheckboxes.PerformClick()
            Assert.True(host.TA.tvwsteps.CheckBoxes)
            Assert.Equal(Res.sHideCheckboxes, host.TA.mnuShowCheckboxes.Text)
            ' The auto-check item becomes usable once checkboxes are shown.
            Assert.True(host.TA.mnuAutoCheck.Enabled)
            host.TA.mnuAutoCheck.PerformClick()
            Assert.True(host.TA.mnuAutoCheck.Checked)
            ' The host runs the selected step, marks it executed and has the control show it.
            AddHandler host.TA.AfterStepSelected, Sub(sender, e)
                                                      e.StepInfo.Status = StepInfo.enumStepStatus.enumStepExecuted
                                                      host.TA.RefreshStep(e.StepInfo)
                                                  End Sub
            ' Selecting the node raises AfterStepSelected; DoEvents runs any pending messages
            ' before the node's check state is read.
            host.TA.TreeView.SelectedNode = host.NodeOf("Quality control")
            Application.DoEvents()
            Assert.True(host.NodeOf("Quality control").Checked)
            host.TA.mnuShowCheckboxes.PerformClick()
            Assert.False(host.TA.tvwsteps.CheckBoxes)
            Assert.Equal(Res.sShowCheckboxes, host.TA.mnuShowCheckboxes.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UserCheck_IsCancelled_WhenTheAutoCheckMenuIsHidden()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            host.TA.ShowCheckBoxes = True
            Dim node As TreeNode = host.NodeOf("Edit parcels")
            Dim e As New TreeViewCancelEventArgs(node, False, TreeViewAction.ByMouse)
            ' The same event args are raised twice: a mouse check passes while the auto-check menu
            ' is shown, and the control sets Cancel once ShowAutoCheckOnSelectMenu is False.
            TestHost.Raise(host.TA.tvwsteps, "OnBeforeCheck", e)
            Assert.False(e.Cancel)
            host.TA.ShowAutoCheckOnSelectMenu = False
            TestHost.Raise(host.TA.tvwsteps, "OnBeforeCheck", e)
            Assert.True(e.Cancel)
        End Using
    End Sub

    <Fact>
    Public Sub ModeSwitching_HidesEditingItems_ThenOpenClose_ThenToolbarAndMenu()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Dim ta As TaskAssistant = host.TA
            ' Ctrl+F12 in the tree switches design mode to execute-only, which hides the editing
            ' menu items and buttons but keeps open, recent and print.
            TestHost.Raise(ta.tvwsteps, "OnKeyDown", New KeyEventArgs(Keys.F12 Or Keys.Control))
            Assert.Equal(TaskAssistant.enumTAMode.modeExecuteOnly, ta.Mode)
            Assert.False(ta.mnuNewStep.Visible Or ta.mnuSaveWorkflow.Visible Or ta.tbtnNewStep.Available Or ta.tbtnMoveStepUp.Available)
            Assert.True(ta.mnuOpenWorkflow.Visible And ta.mnuRecentWorkflow.Visible And ta.tbtnOpen.Available And ta.tbtnPrint.Available)
            ' The context menu opens with its editing items hidden: it is still open when a message
            ' posted after it opened comes round, and that message closes it (Show returns then).
            Dim bOpen As Boolean
            ' After a 300 ms delay the task posts back to the UI thread; the callback sets bOpen
            ' and closes the menu through ContextMenu's non-public Hide method, found by
            ' reflection.
            Threading.Tasks.Task.Delay(300).ContinueWith(Sub() ta.BeginInvoke(Sub()
                                                                                 bOpen = True
                                                                                 GetType(ContextMenu).GetMethod("Hide", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ta.ctxmenuWorkflow, Nothing)
                                                                             End Sub))
            ta.ctxmenuWorkflow.Show(ta.tvwsteps, Drawing.Point.Empty)
            ' bOpen is True only if the posted callback ran while Show was still blocking.
            Assert.True(bOpen)

            ' Restricting open and close hides those menu items and the open and print buttons,
            ' while the toolbar and the tree's context menu stay.
            ta.RestrictGUIOpenCloseMode = True
            Assert.False(ta.mnuOpenWorkflow.Visible Or ta.mnuCloseWorkflow.Visible Or ta.mnuCloseAllWorkflows.Visible Or
                         ta.mnuRecentWorkflow.Visible Or ta.tbtnOpen.Available Or ta.tbtnPrint.Available)
            Assert.True(ta.tbarTaskAssistant.Visible)
            Assert.Same(ta.ctxmenuWorkflow, ta.tvwsteps.ContextMenu)

            ' View-only mode removes both the toolbar and the tree's context menu.
            ta.Mode = TaskAssistant.enumTAMode.modeViewOnly
            Assert.False(ta.tbarTaskAssistant.Visible)
            Assert.Null(ta.tvwsteps.ContextMenu)
            ' View-only can't be left with the keys.
            TestHost.Raise(ta.tvwsteps, "OnKeyDown", New KeyEventArgs(Keys.F12 Or Keys.Control))
            Assert.Equal(TaskAssistant.enumTAMode.modeViewOnly, ta.Mode)
        End Using
    End Sub

    <Fact>
    Public Sub ValidationList_PrevNextHighlightWarningsAndReset()
        ' Loads the map description into the shared StepConfiguration before the workflow is
        ' opened and validated.
        StepConfiguration.Instance.LoadMapDescription(TestHost.DataFile("ValidationMap.xml"))
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.DataFile("ValidationBad.xml"))
            host.TA.ValidateNodes()
            Dim frm As frmValidate = host.ValidationList()
            ' The Finally disposes the validation list form even when an assert throws.
            Try
                Dim tvw As TreeView = frm.tvwStepItems
                ' Raises the toolbar's OnItemClicked, which is how a mouse click on a ToolStrip
                ' item reaches the list's handler.
                Dim click = Sub(item As ToolStripItem) TestHost.Raise(frm.tbarValidate, "OnItemClicked", New ToolStripItemClickedEventArgs(item))
                Dim iSteps As Integer = tvw.Nodes.Count
                ' The list opens on the first finding of the first step, so Prev starts disabled.
                Assert.Same(tvw.Nodes(0).Nodes(0), tvw.SelectedNode)
                Assert.False(frm.tbtnPrevItem.Enabled)

                ' Next moves through every item, the tree following each step; Prev goes back.
                Dim iItems As Integer = tvw.Nodes.Cast(Of TreeNode)().Sum(Function(n) n.Nodes.Count)
                ' Runs iItems - 1 times, moving from the first finding to the last; with three
                ' steps holding 2, 1 and 2 findings, iItems is 5 and Next is clicked 4 times.
                For i As Integer = 2 To iItems
                    click(frm.tbtnNextItem)
                    ' A finding's parent node holds its step in Tag, and the control's selected
                    ' step follows each move.
                    Assert.Same(tvw.SelectedNode.Parent.Tag, host.TA.SelectedStep)
                Next
                ' On the last step's last finding, Next is disabled.
                Assert.Same(tvw.Nodes(iSteps - 1).LastNode, tvw.SelectedNode)
                Assert.False(frm.tbtnNextItem.Enabled)
                click(frm.tbtnPrevItem)
                Assert.Same(tvw.SelectedNode.Parent.Tag, host.TA.SelectedStep)

                ' Without the highlight box the tree's selection stays.
                frm.chkHighlightTA.Checked = False
                ' With highlighting off, Prev moves within the list only and the control keeps the
                ' step it had.
                Dim pSelected As StepInfo = host.TA.SelectedStep
                click(frm.tbtnPrevItem)
                Assert.Same(pSelected, host.TA.SelectedStep)

                ' Warnings off lists the steps with errors only; the count stays.
                click(frm.tbtnWarnings)
                ' Hiding warnings drops three step nodes from this data, yet WarningCount still
                ' reports 3, and showing them again restores every step.
                Assert.Equal(iSteps - 3, tvw.Nodes.Count)
                Assert.Equal(3, frm.WarningCount)
                click(frm.tbtnWarnings)
                Assert.Equal(iSteps, tvw.Nodes.Count)

                ' Reset closes the list, leaves validation mode and clears the findings of every
                ' step.
                click(frm.tbtnReset)
                Assert.False(frm.Visible)
                Assert.False(host.TA.ValidatingSteps)
                Assert.All(host.TA.Steps.Cast(Of StepInfo)(), Sub(s) Assert.Equal(0, s.ValidationItems.Count))
            Finally
                frm.Dispose()
            End Try
        End Using
    End Sub

End Class
