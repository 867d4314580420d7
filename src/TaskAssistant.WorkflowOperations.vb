' Implements the task assistant's workflow-level commands. It enables and shows toolbar and
' context-menu items by mode and selection, and deletes steps. It closes workflows, cuts, copies
' and pastes them as XML strings on the clipboard, auto-loads the workflows associated with a map
' document, opens workflows from a file or an XML string, and transforms workflow files for
' printing. The methods share several fields: mbIsDirty, mNodeClose (the root that the close is
' aimed at), mNodeCut (the pending cut source), mptMouse (the last recorded point used to find a
' node), and the mbIgnoreEvents/mbIgnoreSelect guards. Closing runs in two phases:
' BeginCloseWorkflow chooses mNodeClose and raises a cancellable closing event, and
' CompleteCloseWorkflow later removes either that root or, when mNodeClose is Nothing, every step.
#Region " Imports statements "

#End Region

Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl


#Region " Workflow Input / Output "

#Region " Saving and Loading Workflows "

#Region "UI Enabling"

    ''' <summary>
    ''' Drives button state from the selected node, whose Tag must be a StepInfo because DirectCast
    ''' throws otherwise. With no selection every step-level button is disabled. A read-only step
    ''' still allows New Step but blocks copy, paste and the four moves, so selecting a read-only
    ''' node leaves tbtnNewStep True and tbtnCopyStep False.
    ''' </summary>
    Private Sub EnableToolbarButtons(ByVal selNode As TreeNode)
        Dim bNodeSelected As Boolean
        Dim bNodeSelectedNotReadOnly As Boolean
        If selNode Is Nothing Then
            bNodeSelected = False
            bNodeSelectedNotReadOnly = False
        Else
            bNodeSelected = True
            Dim pStep As StepInfo = DirectCast(selNode.Tag, StepInfo)
            bNodeSelectedNotReadOnly = Not pStep.ReadOnly
        End If

        tbtnNew.Enabled = True
        tbtnOpen.Enabled = True
        ' The palette needs both at least one drop-down item and a selection; with zero items it
        ' stays disabled even when a node is selected.
        If tbtnPalette.DropDownItems.Count > 0 And bNodeSelected Then
            tbtnPalette.Enabled = bNodeSelected
        Else
            tbtnPalette.Enabled = False
        End If
        ' Save and Print depend only on whether any root node exists, not on the selection.
        tbtnSave.Enabled = tvwsteps.Nodes.Count > 0
        tbtnPrint.Enabled = tvwsteps.Nodes.Count > 0

        tbtnNewStep.Enabled = bNodeSelected
        tbtnCopyStep.Enabled = bNodeSelected And bNodeSelectedNotReadOnly
        ' With no selection bNodeSelectedNotReadOnly is False, so paste is disabled here even when
        ' the clipboard holds usable data.
        tbtnPasteStep.Enabled = mnuPasteStep.Enabled And bNodeSelectedNotReadOnly 'Enabled in Paste Clipboard Listener Event.
        tbtnMoveStepLeft.Enabled = bNodeSelected And bNodeSelectedNotReadOnly
        tbtnMoveStepRight.Enabled = bNodeSelected And bNodeSelectedNotReadOnly
        tbtnMoveStepUp.Enabled = bNodeSelected And bNodeSelectedNotReadOnly
        tbtnMoveStepDown.Enabled = bNodeSelected And bNodeSelectedNotReadOnly
    End Sub

    ''' <summary>
    ''' Reset is disabled first and enabled only when bEnable is True and the selected node has at
    ''' least one child, so no selection or a leaf step leaves it disabled.
    ''' </summary>
    Private Sub EnableChildCheckboxMenuitem(ByVal bEnable As Boolean)
        mnuResetStep.Enabled = False
        If bEnable Then
            If tvwsteps.SelectedNode IsNot Nothing Then
                If tvwsteps.SelectedNode.Nodes.Count > 0 Then
                    mnuResetStep.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides all editing commands together with the separators between them, so in
    ''' non-design modes the separators disappear along with the buttons they group.
    ''' </summary>
    Private Sub ToggleUIVisibilityForExecuteMode(ByVal bVisible As Boolean)
        tbtnNew.Visible = bVisible
        tbtnSave.Visible = bVisible
        tbtnNewStep.Visible = bVisible
        tbtnCopyStep.Visible = bVisible
        tbtnPasteStep.Visible = bVisible
        tbtnSep3.Visible = bVisible
        tbtnMoveStepLeft.Visible = bVisible
        tbtnMoveStepRight.Visible = bVisible
        tbtnMoveStepUp.Visible = bVisible
        tbtnMoveStepDown.Visible = bVisible
        tbtnSep4.Visible = bVisible
        mnuNewWorkflow.Visible = bVisible
        mnuSaveAsWorkflow.Visible = bVisible
        mnuSaveWorkflow.Visible = bVisible
        mnuSpacer2.Visible = bVisible
        mnuCopyWorkflow.Visible = bVisible
        mnuPasteWorkflow.Visible = bVisible
        mnuSpacer3.Visible = bVisible
        mnuStyleManager.Visible = bVisible
        mnuSpacer5.Visible = bVisible
        mnuNewStep.Visible = bVisible
        mnuDeleteStep.Visible = bVisible
        mnuRenameStep.Visible = bVisible
        mnuSpacer8.Visible = bVisible
        mnuCopyStep.Visible = bVisible
        mnuPasteStep.Visible = bVisible
        mnuPasteStepChildren.Visible = bVisible
        mnuSpacer9.Visible = bVisible
    End Sub

    ''' <summary>
    ''' View-only mode hides the toolbar, detaches the context menu and returns early, so none of
    ''' the later visibility rules run. Otherwise the toolbar follows mbShowToolbar, editing items
    ''' are shown only in design mode, and open, close, print and recent-file items are hidden
    ''' whenever mbRestrictGUIOpenClose is set.
    ''' </summary>
    Private Sub ToggleUIVisibility()
        If Me.Mode = enumTAMode.modeViewOnly Then
            tbarTaskAssistant.Visible = False
            tvwsteps.ContextMenu = Nothing
            Return
        End If

        If Me.mbShowToolbar Then
            If Not tbarTaskAssistant.Visible Then
                tbarTaskAssistant.Visible = True
            End If
        Else
            tbarTaskAssistant.Visible = False
        End If

        ' Reattaches the workflow context menu that view-only mode removes.
        If tvwsteps.ContextMenu Is Nothing Then
            tvwsteps.ContextMenu = Me.ctxmenuWorkflow
        End If

        ToggleUIVisibilityForExecuteMode(Me.Mode = enumTAMode.modeDesign)

        Dim bVisible As Boolean = Not mbRestrictGUIOpenClose
        tbtnOpen.Visible = bVisible
        tbtnPrint.Visible = bVisible
        tbtnSep1.Visible = bVisible
        mnuOpenWorkflow.Visible = bVisible
        mnuCloseWorkflow.Visible = bVisible
        mnuCloseAllWorkflows.Visible = bVisible
        mnuSpacer1.Visible = bVisible
        mnuRecentWorkflow.Visible = bVisible
        mnuSpacer10.Visible = bVisible

        ' The associate item is hidden only when both conditions hold; a restricted control in
        ' design mode still shows it.
        If mbRestrictGUIOpenClose And Me.Mode = enumTAMode.modeExecuteOnly Then
            mnuAssociateWorkflow.Visible = False
            mnuSpacer4.Visible = False
        Else
            mnuAssociateWorkflow.Visible = True
            mnuSpacer4.Visible = True
        End If
    End Sub
#End Region

#Region " StepInfo Creation and Deletion "

    ''' <summary>
    ''' Runs only in design mode. A Nothing step means delete everything: a Yes/No/Cancel prompt is
    ''' shown and only Yes closes all workflows. Any other step is deleted through its TreeNode by
    ''' the private overload.
    ''' </summary>
    Public Sub DoDeleteStep(ByVal pStep As StepInfo)
        If Me.Mode <> enumTAMode.modeDesign Then
            Return
        End If

        If pStep Is Nothing Then
            Dim result As MsgBoxResult = MsgBox(My.Resources.sNodesDeleteAll, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, My.Resources.sNodesDeleteCaption)
            If result = MsgBoxResult.Yes Then
                CloseWorkflow(True)
            End If
        Else
            DoDeleteStep(pStep.TreeNode)
        End If
    End Sub


    ''' <summary>
    ''' Runs only in design mode. A Nothing node prompts, and Yes closes the single workflow found
    ''' from mptMouse through CloseWorkflow(False). Any other node is removed from its parent, or
    ''' from the root collection when it is a root, and OnDeleteStep is raised.
    ''' </summary>
    Private Sub DoDeleteStep(ByVal node As TreeNode)
        If Me.Mode <> enumTAMode.modeDesign Then
            Return
        End If

        If node Is Nothing Then
            Dim result As MsgBoxResult = MsgBox(My.Resources.sNodesDeleteAll2, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, My.Resources.sNodesDeleteCaption2)
            If result = MsgBoxResult.Yes Then
                CloseWorkflow(False)
            End If
            Exit Sub
        End If

        ClearCutNode()
        Dim pStep As StepInfo = DirectCast(node.Tag, StepInfo)
        Dim parent As TreeNode = node.Parent
        Try
            If parent IsNot Nothing Then
                ' Leaves the parent expanded and scrolled into view after its child is gone.
                parent.EnsureVisible()
                parent.Expand()
                parent.Nodes.Remove(node)
                ' Only a non-root parent that loses its last child and has no NodeStyle of its own
                ' falls back to the style manager's task images; for example, removing the only
                ' child of a second-level step switches that step to the task icon, while root
                ' parents keep theirs.
                If parent.Parent IsNot Nothing Then
                    If parent.Nodes.Count = 0 Then
                        Dim pParent As StepInfo = DirectCast(parent.Tag, StepInfo)
                        If pParent.NodeStyle Is Nothing Then
                            With StepConfiguration.Instance.StyleManager
                                parent.ImageIndex = .TaskStyle.ImageIndex
                                parent.SelectedImageIndex = .TaskStyle.SelectedImageIndex
                            End With
                        End If
                    End If
                End If
            Else
                node.EnsureVisible()
                tvwsteps.Nodes.Remove(node)
            End If
            ' Raised only after a successful removal; any exception skips the event, logs and
            ' shows a message instead.
            OnDeleteStep(New StepEventArgs(pStep))
        Catch ex As Exception
            LogException("DoDeleteStep: error deleting node:", ex)
            MsgBox(My.Resources.sNodesDeleteError, MsgBoxStyle.Exclamation, My.Resources.sNodesDeleteErrorCaption)
        End Try

        tvwsteps.Refresh()
        ' Cleared because CompleteCloseWorkflow reads mNodeClose, and a value left from an earlier
        ' close must not redirect a later one.
        mNodeClose = Nothing
    End Sub
#End Region

#Region " Saving, Loading and Clearing "

    ''' <summary>
    ''' True closes every workflow; False lets BeginCloseWorkflow pick the workflow under mptMouse.
    ''' </summary>
    Public Sub CloseWorkflow(ByVal bCloseAll As Boolean)
        BeginCloseWorkflow(bCloseAll)
    End Sub

    ''' <summary>
    ''' Finds the root by name, selects it with mbIgnoreEvents held True around the assignment, and
    ''' moves mptMouse onto the node's bounds so BeginCloseWorkflow's GetNodeAt(mptMouse) resolves
    ''' to this workflow. An unknown name only shows an error.
    ''' </summary>
    Public Sub CloseWorkflow(ByVal sRootNodeName As String)
        Dim node As TreeNode = mtvwWrapper.GetRootNode(sRootNodeName)
        If node IsNot Nothing Then
            Me.mbIgnoreEvents = True
            tvwsteps.SelectedNode = node
            Me.mbIgnoreEvents = False
            mptMouse.X = node.Bounds.X
            mptMouse.Y = node.Bounds.Y
            BeginCloseWorkflow(False)
        Else
            MsgBox(My.Resources.sWorkflowCloseError, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, My.Resources.sWorkflowCloseErrorCaption)
        End If
    End Sub

    ''' <summary>
    ''' Only chooses the close target and raises OnClosingWorkflow with a cancellable argument that
    ''' carries the root name, which is empty for a close-all; it removes no nodes itself.
    ''' mNodeClose left as Nothing means everything is to be closed.
    ''' </summary>
    Protected Sub BeginCloseWorkflow(ByVal bCloseAll As Boolean)
        Dim result As MsgBoxResult
        Dim sRootNodeName As String = String.Empty

        ' A dirty workflow prompts first. Cancel aborts the whole close, Yes saves, and No
        ' continues and discards the changes. A save that leaves the workflow dirty (its dialog
        ' cancelled) aborts the close as Cancel does.
        If tvwsteps.GetNodeCount(False) > 0 AndAlso mbIsDirty = True Then
            result = MsgBox(My.Resources.sWorkflowSave, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, My.Resources.sWorkflowSaveCaption)
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                SaveWorkflow(False, False)
                If mbIsDirty Then Exit Sub
            End If
        End If

        ' Reset first so that a close-all, or an empty tree, leaves mNodeClose as Nothing.
        mNodeClose = Nothing
        If Not bCloseAll Then
            If tvwsteps.Nodes.Count > 0 Then
                'The GetTopMostParent function returns no topmost parent if the node is childless (since it is itself the top most parent!)
                'and so, in such a case, the node under the mouse still remains to be deleted.
                mNodeClose = Me.mtvwWrapper.GetTopMostParent(Me.tvwsteps.GetNodeAt(Me.mptMouse))
                ' With no top-most parent found, two or more roots make the user confirm a
                ' close-all, leaving mNodeClose Nothing, while a single root is simply targeted:
                ' with three roots an OK closes all three, and with one root Nodes(0) is closed.
                If mNodeClose Is Nothing Then
                    If Me.tvwsteps.Nodes.Count >= 2 Then
                        result = MsgBox(My.Resources.sWorkflowCloseAll, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, My.Resources.sWorkflowCloseAllCaption)
                        If result <> MsgBoxResult.Ok Then
                            Exit Sub
                        End If
                    Else
                        mNodeClose = Me.tvwsteps.Nodes(0) 'Select the first node in the node collection
                        sRootNodeName = mNodeClose.Text
                    End If
                Else
                    sRootNodeName = mNodeClose.Text
                End If
            End If
        End If

        'Allow for cancel of close workflow event
        Dim e As New CancelWorkflowEventArgs(sRootNodeName, False)
        OnClosingWorkflow(e)
    End Sub

    ''' <summary>
    ''' Acts on the mNodeClose chosen by BeginCloseWorkflow. Nothing clears all steps, the dirty
    ''' flag and the workflow info, then raises OnCloseWorkflow with an empty name. Otherwise the
    ''' root and its linked steps are removed, file metadata is blanked, and title and description
    ''' are taken from the first remaining workflow step.
    ''' </summary>
    Protected Sub CompleteCloseWorkflow()
        Dim sRootNodeName As String = String.Empty

        ' Recorded in the recent list before the file name is cleared in either branch below.
        If mCurrentWorkflow.FileName.Length > 0 Then
            Call AddToMRUList(mCurrentWorkflow.FileName)
        End If
        If mNodeClose Is Nothing Then
            Call ClearAllSteps()
            mbIsDirty = False
            mCurrentWorkflow.Clear()
            OnCloseWorkflow(New WorkflowEventArgs(""))
        Else
            ClearCutNode()
            tvwsteps.BeginUpdate()
            Try
                sRootNodeName = mNodeClose.Text
                Dim pCloseStep As StepInfo = DirectCast(mNodeClose.Tag, StepInfo)
                ' Each linked step's node is removed from the top-level collection together with
                ' the closed root.
                For Each stepLinked As StepInfo In pCloseStep.LinkedSteps
                    tvwsteps.Nodes.Remove(stepLinked.TreeNode)
                Next
                tvwsteps.Nodes.Remove(mNodeClose)
                OnCloseWorkflow(New WorkflowEventArgs(sRootNodeName))
                mbIsDirty = False
                mCurrentWorkflow.FileName = ""
                mCurrentWorkflow.LastSaved = ""
                mCurrentWorkflow.Author = ""

                ' Title and description are refilled from FindFirstWorkflowStep while any root
                ' remains, and blanked when none does.
                If tvwsteps.Nodes.Count > 0 Then
                    Dim pInfo As StepInfo = FindFirstWorkflowStep()
                    mCurrentWorkflow.Title = pInfo.Name
                    mCurrentWorkflow.Description = pInfo.Description
                Else
                    mCurrentWorkflow.Title = ""
                    mCurrentWorkflow.Description.Description = ""
                End If

            Catch ex As ObjectDisposedException
                ' An already-disposed node is only logged; any other failure is also reported to
                ' the user.
                LogException("Exception deleting node - already disposed:", ex)
            Catch ex As Exception
                LogException("Unable to remove closed node:", ex)
                MsgBox(My.Resources.sWorkflowCloseError2, MsgBoxStyle.Exclamation, My.Resources.sWorkflowCloseErrorCaption2)
            End Try

            ' mNodeClose is reset even after a failed removal. EndUpdate sits in its own Try
            ' so it still pairs with the BeginUpdate above, and any error in this tail is
            ' swallowed.
            mNodeClose = Nothing
            Try
                tvwsteps.EndUpdate()
                If tvwsteps.CanFocus Then
                    tvwsteps.Focus()
                End If
                tvwsteps.Refresh()
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#Region " Cut Copy Paste Workflows "
    ''' <summary>
    ''' Serializes the selected node to the clipboard and records it in mNodeCut. The node stays in
    ''' the tree until a later successful PasteWorkflow removes it, which turns the copy into a
    ''' move. An empty serialization leaves the clipboard unchanged but still records the node.
    ''' </summary>
    Private Sub CutWorkflow()
        Call ClearCutNode()
        Dim s As String = WriteWorkflowToString(tvwsteps.SelectedNode)
        If s.Length > 0 Then
            Clipboard.SetDataObject(s)
        End If
        mNodeCut = tvwsteps.SelectedNode
    End Sub

    ''' <summary>
    ''' Runs only in design mode. It clears any pending cut first, so a paste after a copy inserts a
    ''' duplicate and removes nothing.
    ''' </summary>
    Private Sub CopyWorkflow(ByVal bCopyAll As Boolean, Optional ByVal bUseSelectedNode As Boolean = False)
        If Me.Mode <> enumTAMode.modeDesign Then
            Return
        End If

        Call ClearCutNode()
        Dim s As String
        If bCopyAll Then
            ' Copy-all passes Nothing instead of a node. Otherwise the selected node (toolbar) or
            ' the node under the last recorded mouse point (context menu) is serialized.
            s = WriteWorkflowToString(Nothing)
        ElseIf bUseSelectedNode Then
            s = WriteWorkflowToString(tvwsteps.SelectedNode)
        Else
            s = WriteWorkflowToString(tvwsteps.GetNodeAt(mptMouse))
        End If

        ' An empty serialization leaves whatever the clipboard already held.
        If s.Length > 0 Then
            Clipboard.SetDataObject(s)
        End If
    End Sub

    ''' <summary>
    ''' Runs only in design mode and only when the clipboard holds a string. The target is the
    ''' selected node or the node under mptMouse, and ePaste chooses between a whole-workflow read,
    ''' a step-with-children read, or a single parsed step. After a successful paste the pending cut
    ''' source is removed, the target is expanded and the workflow is marked dirty.
    ''' </summary>
    Private Sub PasteWorkflow(ByVal bPasteUnderNode As Boolean, ByVal ePaste As enumPasteSteps, _
                              ByVal bUseSelectedNode As Boolean)
        If Me.Mode <> enumTAMode.modeDesign Then
            Return
        End If

        If System.Windows.Forms.Clipboard.GetDataObject().GetDataPresent(GetType(System.String)) Then
            Dim s As String = CStr(Clipboard.GetDataObject.GetData(GetType(System.String)))
            'Instead of blindly trusting whatever the string data contains,
            '(i.e. whatever the user cut/pasted to the clipboard...) let's be sure to check and validate it has
            'the basics of a Workflow XML such that... we can read it as a valid Workflow XML into the TaskAssistant...
            'because it is possible we could have wrong data on the clipboard (someone could paste other text/another string file for some reason?)
            If s.IndexOf("<?xml version") = -1 Then
                Log("PasteWorkflow: data is String but is not xml")
                MsgBox(My.Resources.sWorkflowPasteError, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, My.Resources.sWorkflowPasteErrorCaption)
                Exit Sub
            End If
            Dim pTargetNode As TreeNode
            If bUseSelectedNode Then
                pTargetNode = tvwsteps.SelectedNode
            Else
                pTargetNode = tvwsteps.GetNodeAt(mptMouse)
            End If

            If Not bPasteUnderNode And mNodeCut IsNot Nothing Then
                'If the target treenode happens to be one of its parents, show error message and get out.
                If mtvwWrapper.NodeHasNodeAsParent(pTargetNode, mNodeCut) Then
                    MsgBox(My.Resources.sNodePasteError, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, My.Resources.sNodePasteErrorCaption)
                    Exit Sub
                End If
            End If

            ' A read-only target aborts silently: nothing is pasted and the dirty flag is left
            ' alone.
            If pTargetNode IsNot Nothing Then
                Dim pTargetStep As StepInfo = DirectCast(pTargetNode.Tag, StepInfo)
                If pTargetStep.ReadOnly Then
                    Exit Sub
                End If
            End If

            ' Held True for the whole insertion and restored in Finally, which also runs for the
            ' Exit Sub paths inside this Try.
            Dim bCurrentIgnoreSelect As Boolean = mbIgnoreSelect
            Try
                mbIgnoreSelect = True
                If ePaste = enumPasteSteps.enumPasteWorkflow Then
                    Call ReadWorkflowFromXML(pTargetNode, Nothing, s, True)
                ElseIf ePaste = enumPasteSteps.enumPasteStepAndChildren Then
                    Dim pRootNode As TreeNode = Nothing
                    If pTargetNode Is Nothing Then
                        If MsgBox(My.Resources.sNodePasteError3, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Resources.sPasteStepCaption) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    Else
                        ' A non-root target becomes the anchor (pRootNode) and its parent becomes
                        ' the insertion parent; for example, targeting step S under root W reads
                        ' into W with S as the anchor. A root target is used as is, with no
                        ' anchor.
                        If pTargetNode.Parent IsNot Nothing Then
                            pRootNode = pTargetNode
                            pTargetNode = pTargetNode.Parent
                        End If
                    End If
                    Call ReadWorkflowFromXML(pTargetNode, pRootNode, s, True)

                    'If parent is nothing then we dropped the step to root
                    If pTargetNode Is Nothing AndAlso s.IndexOf("<root_task>") <> -1 Then
                        ' A copied root (root_task) was read as a new root with all its children.
                    ElseIf pTargetNode Is Nothing Then
                        'Need to update which node is root of which layer.
                        Call tvwsteps.Refresh() 'Need to refresh here to get most current node collection.
                        ' After a paste to the root level, the last root node is taken to be the
                        ' one just read. Its first child is stripped of ArcGIS properties and
                        ' promoted to a root in its own right, and the wrapping root is removed.
                        Dim pRootStepNode As TreeNode = Nothing
                        Dim whichNode As Integer = tvwsteps.Nodes.Count - 1
                        pRootStepNode = tvwsteps.Nodes(whichNode)
                        Dim pNewStepNode As TreeNode = pRootStepNode.FirstNode
                        Dim pNewStep As StepInfo = DirectCast(pNewStepNode.Tag, StepInfo)
                        pNewStep.ClearArcGISProperties()
                        pRootStepNode.Nodes.Remove(pNewStepNode)
                        tvwsteps.Nodes.Add(pNewStepNode)
                        tvwsteps.Nodes.Remove(pRootStepNode)
                        Call RefreshNodeStyles(pNewStepNode, False)
                    ElseIf pRootNode Is Nothing Then
                        ' When pasting under a root target with no anchor, the node appended last
                        ' is moved to index 0.
                        Dim pNewRoot As TreeNode = pTargetNode.LastNode
                        pTargetNode.Nodes.Remove(pNewRoot)
                        pTargetNode.Nodes.Insert(0, pNewRoot) 'Need to add layer as first root
                    End If
                Else
                    'Read xml for Task Step node
                    Dim xmlDoc As New Xml.XmlDocument
                    ' With no resolver, external DTDs and entities referenced by clipboard text
                    ' are not fetched while loading.
                    xmlDoc.XmlResolver = Nothing
                    Try
                        xmlDoc.LoadXml(s)
                        ' A root_task element is preferred, with task_step as the fallback; if
                        ' neither is present no step is added.
                        Dim xmlNode As Xml.XmlNode = xmlDoc.DocumentElement.SelectSingleNode("/root/root_task")
                        If xmlNode Is Nothing Then
                            xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/root/task_step")
                        End If
                        If xmlNode IsNot Nothing Then
                            Dim pNewStep As New StepInfo(xmlNode)
                            ' Pasting a single step at the root level needs confirmation, and the
                            ' new root has its ArcGIS properties cleared.
                            If pTargetNode Is Nothing Then
                                If MsgBox(My.Resources.sNodePasteError3, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Resources.sPasteStepCaption) = MsgBoxResult.No Then
                                    Exit Sub
                                End If
                                pNewStep.ClearArcGISProperties()
                            End If
                            AddNewStep(pNewStep, pTargetNode)
                        End If
                    Catch
                        Throw
                    Finally
                        xmlDoc = Nothing
                    End Try
                End If
            Catch ex As Exception
                ' Any failure during the read is logged and reported, and the pending cut is
                ' cleared so that a failed paste never deletes the cut source.
                LogException("PasteWorkflow: ", ex)
                MsgBox(My.Resources.sWorkflowPasteError2, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, My.Resources.sWorkflowPasteErrorCaption)
                Call ClearCutNode()
                Exit Sub
            Finally
                mbIgnoreSelect = bCurrentIgnoreSelect
            End Try

            'If this was a cut, remove the node from the treeview
            If mNodeCut IsNot Nothing Then
                ' The cut source is removed only after the paste succeeded; if removal fails it is
                ' reported, and the cut is cleared either way.
                Try
                    If mNodeCut.Parent IsNot Nothing Then
                        mNodeCut.Parent.Nodes.Remove(mNodeCut)
                    Else
                        tvwsteps.Nodes.Remove(mNodeCut)
                    End If
                Catch ex As Exception
                    LogException("PasteWorkflow: Error removing cut node:", ex)
                    MsgBox(My.Resources.sNodePasteError2, MsgBoxStyle.Exclamation, My.Resources.sNodePasteErrorCaption2)
                End Try
                Call ClearCutNode()
            End If

            If pTargetNode IsNot Nothing Then
                pTargetNode.Expand()
            End If
            ' Set for every paste that reaches this point.
            mbIsDirty = True
            tvwsteps.Refresh()
        End If
    End Sub
#End Region

#End Region

    Private Sub mClipboardMonitor_ClipboardChanged(ByVal sender As Object, _
                    ByVal e As Esri.Apf.Windows.ClipboardChangedEventArgs) Handles mClipboardMonitor.ClipboardChanged
        'enable/disable paste menuitem
        mnuPasteStep.Enabled = e.DataOk
        ' All four paste entries follow DataOk together. The toolbar button set here skips the
        ' read-only test that EnableToolbarButtons applies on its next call.
        mnuPasteStepChildren.Enabled = e.DataOk
        tbtnPasteStep.Enabled = e.DataOk
        mnuPasteWorkflow.Enabled = e.DataOk
    End Sub

#If Not TARGET = "Web_3.x" Then
#Region "Associate Workflow"

    Public Function AutoLoadWorkflows(ByVal sMXDNameToCheck As String, ByVal bPrompt As Boolean) As Boolean
        ' Returns False early when auto-load is off in both the field and TAConfig, with an
        ' optional message. Otherwise the input is reduced to the key basename plus ".mxd" (so
        ' "C:\maps\Parcels.MXD" gives "Parcels.mxd"), the comma list stored under that key in the
        ' all-user profile is loaded, and user-profile workflows are then loaded as well.
        Log("AutoLoadWorkflows : '" & sMXDNameToCheck & "', Prompt: '" & CStr(bPrompt) & "'")

        'Check for TaskAssistantControl Configuration
        Call InitControl()

        If mbAutoLoadWorkflows = False Then
            Me.mbAutoLoadWorkflows = TAConfig.Instance.AutoLoadWorkflows
            If Me.mbAutoLoadWorkflows = False Then
                If bPrompt Then
                    MsgBox(String.Format(My.Resources.sWorkflowAutoloadMsg, sMXDNameToCheck), _
                           MsgBoxStyle.Exclamation, My.Resources.sWorkflowAutoloadCaption)
                End If
                Return False
            End If
        End If

        Dim sMXDFileName As String = sMXDNameToCheck
        sMXDFileName = System.IO.Path.GetFileNameWithoutExtension(sMXDFileName)
        sMXDFileName &= ".mxd"

        Dim sWorkflows As String = ""

        'AutoLoadWorkflows should look for a preference in the UP for this mxd of workflows.
        Dim pHashTable As Hashtable = mpAllUserProfile.MxdAssociations()
        If pHashTable.ContainsKey(sMXDFileName) Then
            sWorkflows = pHashTable.Item(sMXDFileName).ToString
        End If
        pHashTable = Nothing

        Dim bLoadAssociatedWF As Boolean
        If sWorkflows.Length = 0 Then
            Log("AutoLoadWorkflows: No workflows found for '" & sMXDNameToCheck & "'")
            ' Only when the current user's profile, read next, has no link either.
            If bPrompt AndAlso Not mpCurrentUserProfile.UserParams.HasParameter(sMXDFileName) Then
                MsgBox(String.Format(My.Resources.sWorkflowAutoloadNoneFound, sMXDNameToCheck) _
                       & vbCrLf & vbCrLf & String.Format(My.Resources.sWorkflowAutoloadCheckConfig, sMXDNameToCheck), _
                       MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, String.Format(My.Resources.sWorkflowAutoloadNoneFoundCaption, sMXDNameToCheck))
            End If
            bLoadAssociatedWF = False
        Else
            bLoadAssociatedWF = Me.LoadWorkflowFiles(sWorkflows, sMXDNameToCheck, bPrompt)
        End If

        ' Runs whether or not the associated workflows loaded, and the result is True when either
        ' source loaded something.
        Dim bLoadUserWF As Boolean = Me.LoadUserProfileWorkflows(sMXDNameToCheck, bPrompt)

        Return bLoadAssociatedWF Or bLoadUserWF
    End Function

    ''' <summary>
    ''' Loads a comma deliminated list of file names that get turned into open workflow command calls.
    ''' </summary>
    ''' <remarks>However, if this is called when the MXD is closed (i.e. reset then we shouldn't load all ready open workflows)</remarks>
    Private Function LoadWorkflowFiles(ByVal sWorkflowList As String, _
                                       ByVal sMXDNameToCheck As String, _
                                       ByVal bPrompt As Boolean) As Boolean
        ' Trims each comma-separated entry, opens the existing files in order with OpenWorkflow,
        ' and collects missing ones for the log and an optional message. It returns True if at
        ' least one file existed. For "a.xml, b.xml" with only a.xml on disk, a.xml opens, "b.xml"
        ' is reported and the result is True; an empty list yields one empty entry, reports
        ' nothing and returns False.
        Log("LoadWorkflowFiles : " & sWorkflowList)
        'Ensure that we can open this file 
        Dim sWFFiles As String() = Split(sWorkflowList, ",")
        Dim sNotFound As String = ""
        ' Empty before the first missing name and "," afterwards, so the joined list never starts
        ' with a comma.
        Dim sDeliminator As String = ""

        Dim bLoaded As Boolean = False
        For i As Integer = 0 To sWFFiles.Length - 1
            If IO.File.Exists(sWFFiles(i).Trim) Then
                Log("LoadWorkflowFiles : OpenWorkflow[" & CStr(i) & "]: " & sWFFiles(i).Trim)
                Call OpenWorkflow(sWFFiles(i).Trim)
                bLoaded = True
            Else
                sNotFound &= sDeliminator & sWFFiles(i).Trim
                sDeliminator = ","
            End If
        Next i

        If sNotFound.Length > 0 Then
            Log("LoadWorkflowFiles: Warning. MXD: '" & sMXDNameToCheck & "'. The following workflows were not found: '" & sNotFound & "'")
            If bPrompt Then
                MsgBox(String.Format(My.Resources.sWorkflowAutoloadNotFound, sMXDNameToCheck) _
                       & vbCrLf & vbCrLf & sNotFound & vbCrLf & vbCrLf & My.Resources.sWorkflowNotLoaded, _
                       MsgBoxStyle.Exclamation, My.Resources.sWorkflowAutoloadNotFoundCaption)
            End If
        End If

        Return bLoaded
    End Function

#End Region
#End If

    Public Sub OpenWorkflow(ByVal sWorkflowFileName As String) 'Occurs when the workflow button is clicked, but also when a TaskAssistant StepInfo step with a workflow command. See ParseCommand function.
        ' An empty name opens a file dialog that starts at the last used folder. Cancelling exits,
        ' and a chosen file's folder is remembered. The dirty flag captured before the read is
        ' restored afterwards, so the steps added while reading do not by themselves mark the
        ' workflow dirty.
        Log("OpenWorkflow " & sWorkflowFileName)

        Dim bWorkflowWasDirty As Boolean
        Dim pCDS As New Esri.Apf.Windows.CommonDlgSupport
        If sWorkflowFileName.Length = 0 Then
            'Prompt user for workflow xml file
            pCDS.InitialFolder = TaskAssistantControlGlobal.LastUsedWorkflowPath
            sWorkflowFileName = Esri.Apf.Windows.CommonDlgSupport.OpenFile(Me.ParentForm, My.Resources.sWorkflowOpenCaption, Esri.Apf.Windows.CommonDlgSupport.XMLFILEFILTER)
            RefreshControlForArcmap() 'thread focus back.
            If sWorkflowFileName Is Nothing OrElse sWorkflowFileName.Length = 0 Then
                Exit Sub
            End If
            TaskAssistantControlGlobal.LastUsedWorkflowPath = Esri.Apf.Common.IO.FileName.GetPathFromFile(sWorkflowFileName, False)
        End If
        bWorkflowWasDirty = Me.mbIsDirty 'Need to store state while we are reading file. We don't want to set this to true because of adding steps.

        Call ClearCutNode()

        If sWorkflowFileName.Length = 0 Then Exit Sub

        Dim bOldIgnore As Boolean = mbIgnoreEvents
        Try
            ' Events stay enabled during the read whatever the caller had set, and the caller's
            ' value is restored in Finally.
            mbIgnoreEvents = False
            ReadWorkflowFromFile(sWorkflowFileName, True)
            If bWorkflowWasDirty Then
                Me.mbIsDirty = bWorkflowWasDirty
            Else
                Me.mbIsDirty = False
            End If
        Finally
            mbIgnoreEvents = bOldIgnore
            ' Runs in Finally, so the current selection is re-announced through
            ' OnAfterStepSelected, with mbIgnoreSelect held True, even when the read throws.
            If tvwsteps.SelectedNode IsNot Nothing Then
                Me.mbIgnoreSelect = True
                OnAfterStepSelected(New StepEventArgs(DirectCast(tvwsteps.SelectedNode.Tag, StepInfo)))
                Me.mbIgnoreSelect = False
            End If
            Log("OpenWorkflow " & sWorkflowFileName & " finished")
        End Try
    End Sub

    ''' <summary>
    ''' An empty name returns "" silently, and a missing file returns "" after a message. Otherwise
    ''' the file's XML is converted with one of two XSLT files under the install data path, chosen
    ''' by bShowCheckboxes. Errors from reading or converting propagate to the caller; the Finally
    ''' only logs.
    ''' </summary>
    Public Function TransformWorkflow(ByVal sWorkflowFileName As String, ByVal bShowCheckboxes As Boolean) As String
        Log("TransformWorkflow " & sWorkflowFileName)

        If sWorkflowFileName.Length = 0 Then Return ""

        If Not IO.File.Exists(sWorkflowFileName) Then
            MsgBox(String.Format(My.Resources.sWorkflowReadError, sWorkflowFileName), MsgBoxStyle.Exclamation, My.Resources.sWorkflowReadErrorCaption)
            Return ""
        End If


        Try
            Dim xml As String = mWorkflowReader.ReadWorkflowFile(sWorkflowFileName)
            Dim transform As String = ""
            If bShowCheckboxes Then
                transform = TAConfig.Instance.InstallDataPath & "Resources\xslt\TAM_Print_Checkboxes.xsl"
            Else
                transform = TAConfig.Instance.InstallDataPath & "Resources\xslt\TAM_Print.xsl"
            End If
            Return mWorkflowReader.ConvertWorkflowXML(xml, transform)
        Finally
            Log("TransformWorkflow " & sWorkflowFileName & " finished")
        End Try
    End Function

    ''' <summary>
    ''' Reads an XML string as a new top-level workflow, with no target or anchor node and False as
    ''' the last argument, unlike the paste path. It uses the same event and selection handling as
    ''' OpenWorkflow but leaves the dirty flag untouched.
    ''' </summary>
    Public Sub OpenWorkflowXML(ByVal sWorkflowXML As String)
        If sWorkflowXML.Length = 0 Then Exit Sub

        Dim bOldIgnore As Boolean = mbIgnoreEvents
        Try
            mbIgnoreEvents = False
            ReadWorkflowFromXML(Nothing, Nothing, sWorkflowXML, False)
        Finally
            mbIgnoreEvents = bOldIgnore
            If tvwsteps.SelectedNode IsNot Nothing Then
                Me.mbIgnoreSelect = True
                OnAfterStepSelected(New StepEventArgs(DirectCast(tvwsteps.SelectedNode.Tag, StepInfo)))
                Me.mbIgnoreSelect = False
            End If
        End Try
    End Sub

#End Region


End Class
