' Routes the step tree's mouse, keyboard, selection, expand/collapse, label-edit and drag-drop
' events into the control's workflow state and its public events. The Protected On* methods raise
' the public events only when SupressEvents is off, and those that record edits set mbIsDirty even
' when it is on. Drag-out starts in tvwsteps_MouseMove using the origin that MouseDown stores in
' mptInitial and MouseUp clears. Drops go through CheckData first and are then loaded from files
' or XML text. Selection handlers skip their work while mbIgnoreEvents or mbCollapsing is set.
Imports System.ComponentModel
Imports Esri.Apf.CommonUtils

Imports System.Xml
Imports System.IO
Imports Esri.Apf.Common.IO
Imports System.Runtime.InteropServices
Imports Esri.Apf.Windows

Imports Esri.Apf.Apps.TaskAssistantSDK.TaskManagement

Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl


    ''The Tree View used to display the task sequence.

#Region "Windows Form Designer generated code"

    ''A context menu to provide a right-click functionality.

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The close goes ahead only if e.Cancel is still False after handlers run; with events
    ''' suppressed, the caller's Cancel value alone decides.
    ''' </summary>
    Protected Sub OnClosingWorkflow(ByVal e As CancelWorkflowEventArgs)
        If (mbLogEvents) Then
            Log("T.A.: OnClosingWorkflow. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent ClosingWorkflow(Me, e)
        End If
        If Not e.Cancel Then
            CompleteCloseWorkflow()
        End If
        'Now the calling app can process further based on a Cancel value.
        ' Note: This event must be fired before the workflow nodes are cleared from the TreeView.
    End Sub

    ''' <summary>
    ''' Refreshes menu, toolbar and palette state from whatever nodes remain after the close,
    ''' re-runs validation when it is active, and then raises ClosedWorkflow.
    ''' </summary>
    Protected Sub OnCloseWorkflow(ByVal e As WorkflowEventArgs)
        EnableWorkflowMenuItems(tvwsteps.Nodes.Count > 0)
        EnableToolbarButtons(tvwsteps.SelectedNode)
        EnableStepMenuItems(tvwsteps.SelectedNode)
        ResetPalette()
        If Me.ValidatingSteps Then
            ValidateNodes(False)
        End If
        If Not (Me.SupressEvents) Then
            RaiseEvent ClosedWorkflow(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' ClearSteps is raised before ResetNodes, so handlers still see the steps that are about to be
    ''' removed.
    ''' </summary>
    Protected Sub OnClearSteps(ByVal e As EventArgs)
        If (mbLogEvents) Then
            Log("T.A.: OnClearSteps. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent ClearSteps(Me, e)
        End If
        ResetNodes()
        HideTooltips(True)
        EnableWorkflowMenuItems(False)
        EnableToolbarButtons(Nothing)
        EnableStepMenuItems(Nothing)
        ResetPalette()
    End Sub

    ''' <summary>
    ''' The dirty flag is set before the suppression check, so programmatic changes made with events
    ''' suppressed still mark the workflow as modified.
    ''' </summary>
    Protected Sub OnNewStep(ByVal e As StepEventArgs)
        mbIsDirty = True
        If (mbLogEvents) Then
            Log("T.A.: OnNewStep. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent NewStep(Me, e)
        End If
    End Sub

    Protected Sub OnDeleteStep(ByVal e As StepEventArgs)
        mbIsDirty = True
        If (mbLogEvents) Then
            Log("T.A.: OnDeleteStep. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent DeleteStep(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Like the other edit notifications, a rename counts as a change whether or not the event is
    ''' raised.
    ''' </summary>
    Protected Sub OnStepLabelEdited(ByVal e As StepLabelEditEventArgs)
        mbIsDirty = True
        If (mbLogEvents) Then
            Log("T.A.: OnStepLabelEdited. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent StepLabelEdited(Me, e)
        End If
    End Sub

    Protected Sub OnStepUpdated(ByVal e As StepEventArgs)
        mbIsDirty = True
        If (mbLogEvents) Then
            Log("T.A.: OnStepUpdated. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent StepUpdated(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Reached from tvwSteps_BeforeSelect and also directly from MouseDown when the
    ''' already-selected node is clicked again.
    ''' </summary>
    Protected Sub OnBeforeStepSelected(ByVal e As StepEventArgs)
        If (mbLogEvents) Then
            Log("T.A.: OnBeforeStepSelected. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent BeforeStepSelected(Me, e)
        End If
    End Sub

    Protected Sub OnAfterStepSelected(ByVal e As StepEventArgs)
        If (mbLogEvents) Then
            Log("T.A.: OnAfterStepSelected. SuppressEvents: " & SupressEvents)
        End If
        If Not SupressEvents Then
            RaiseEvent AfterStepSelected(Me, e)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' In the designer, a control still at its default size is shrunk to 70% of any parent
    ''' dimension it exceeds and then centred. For example, with a 400x300 parent and a 500x200
    ''' default, the width becomes 280 and the height stays 200, which gives a location of (60, 50).
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        Log("OnCreateControl")
        If Me.DesignMode Then
            Dim rcParent As Rectangle
            Dim szParent As Size = Me.Parent.Size
            rcParent = Me.Parent.ClientRectangle
            If Me.Width = mDefWidth And Me.Height = mDefHeight Then
                If mDefWidth > szParent.Width Then
                    Me.Width = CInt(szParent.Width * 0.7)
                End If
                If mDefHeight > szParent.Height Then
                    Me.Height = CInt(szParent.Height * 0.7)
                End If
                Dim iLeft As Integer = CInt((rcParent.Width - Me.Width) / 2)
                Dim iTop As Integer = CInt((rcParent.Height - Me.Height) / 2)
                Me.Log("New location: (" & iLeft & "," & iTop & ")")
                Me.Location = New Point(iLeft, iTop)
                Me.UpdateBounds()
            End If
        End If
        Log("T.A. OnCreateControl")
        ' InitControl runs at most once, guarded by mbInitCalled.
        If Not mbInitCalled Then
            InitControl()
        End If
        If Not Me.DesignMode Then
            ' At run time the tree uses the style manager's images unless an ImageList was already
            ' assigned, and owner-drawn text so the control can paint the labels itself.
            If tvwsteps.ImageList Is Nothing Then
                tvwsteps.ImageList = mStyleManager.ImageList
            End If
            tvwsteps.DrawMode = TreeViewDrawMode.OwnerDrawText
            tvwsteps.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each press clears drag state and remembers the pointer; mptInitial is the drag origin read
    ''' by MouseMove and is set only when it is empty.
    ''' </summary>
    Private Sub tvwSteps_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvwsteps.MouseDown
        mbDragging = False
        msTempFileName = ""
        mptMouse.X = e.X
        mptMouse.Y = e.Y
        Dim oNode As TreeNode = tvwsteps.GetNodeAt(e.X, e.Y)
        ' A right-click on a node re-enables the new/rename items. For a read-only step the
        ' context menu is detached, so the tree shows no menu, and MouseUp also returns early for
        ' that step.
        If e.Button = MouseButtons.Right Then
            If oNode IsNot Nothing Then
                mnuNewStep.Enabled = True
                tbtnNewStep.Enabled = True
                mnuRenameStep.Enabled = True
                Dim oStep As StepInfo = CType(oNode.Tag, StepInfo)
                If oStep.ReadOnly Then
                    tvwsteps.ContextMenu = Nothing
                End If
                Return
            End If
        Else
            If tvwsteps.GetNodeCount(False) = 0 Then
                Return
            End If
            If tvwsteps.GetNodeCount(False) > 0 AndAlso mptInitial.IsEmpty Then
                mptInitial.X = e.X
                mptInitial.Y = e.Y
            End If
            Dim bClassicSnapping, bEditTemplates As Boolean
            Dim oSelStep As StepInfo
            Dim iRight, iLeft, iImageWidth As Integer
            Dim tvArgs As TreeViewEventArgs
            Dim iValRight, iValLeft As Integer
            ' Shift+click selects the node with mbIgnoreSelect raised and pops up the step's full
            ' description, built with the host's snapping and edit-template settings (defaults
            ' False/True when there is no host).
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                mbIgnoreSelect = True
                tvwsteps.SelectedNode = oNode
                If Mode <> enumTAMode.modeViewOnly Then
                    If tvwsteps.SelectedNode IsNot Nothing Then
                        oSelStep = CType(tvwsteps.SelectedNode.Tag, StepInfo)
                        bClassicSnapping = False
                        bEditTemplates = True
                        If mHost IsNot Nothing Then
                            bClassicSnapping = mHost.UsingClassicSnapping()
                            bEditTemplates = mHost.UsingEditTemplates()
                        End If
                        Me.ShowPopup(oSelStep.ToStringInternal(bEditTemplates, bClassicSnapping), New Point(e.X, e.Y), My.Resources.sNodeInformation)
                    End If
                End If
            ElseIf oNode Is Nothing Then
                tvwsteps.SelectedNode = Nothing
                tvwsteps.Invalidate()
                mnuNewStep.Enabled = False
                mnuRenameStep.Enabled = False
                tbtnNewStep.Enabled = False
            ElseIf oNode Is tvwsteps.SelectedNode Then
                iLeft = oNode.Bounds.Left
                iRight = oNode.Bounds.Right
                If tvwsteps.ImageList IsNot Nothing Then
                    iImageWidth = tvwsteps.ImageList.ImageSize.Width
                    iLeft = iLeft - iImageWidth - 2
                End If
                If e.X > iLeft And e.X < iRight Then
                    tvwSteps_BeforeSelect(sender, New TreeViewCancelEventArgs(tvwsteps.SelectedNode, False, TreeViewAction.ByMouse))
                    tvArgs = New TreeViewEventArgs(tvwsteps.SelectedNode)
                    tvwSteps_AfterSelect(sender, tvArgs)
                End If
            ElseIf ValidatingSteps Then
                iValLeft = oNode.Bounds.Left
                iValRight = oNode.Bounds.Right
                iValRight = iValRight + mStyleManager.ImageList.ImageSize.Width + 2 + 6
                If e.X > iValLeft And e.X < iValRight Then
                    tvwsteps.SelectedNode = oNode
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drag-out of the whole workflow starts here. A right-button drag is ignored.
    ''' </summary>
    Private Sub tvwsteps_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvwsteps.MouseMove
        If e.Button = MouseButtons.Right Then
            Return
        End If
        mptMouseLoc.X = e.X
        mptMouseLoc.Y = e.Y
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' The dead zone is twice the system drag size, centred on the press point. With a 4x4
            ' drag size and a press at (100, 50), the rectangle spans 96..104 by 46..54, so moving
            ' to (105, 50) starts the drag.
            If Not mptInitial.IsEmpty And Not mbDragging Then
                Dim rcDrag As Rectangle
                Dim szDrag As Size = SystemInformation.DragSize + SystemInformation.DragSize
                Dim oData As DataObject
                Dim asFiles() As String
                Dim ptDrag As Point = New Point(CInt(mptInitial.X - szDrag.Width / 2), CInt(mptInitial.Y - szDrag.Height / 2))
                rcDrag = New Rectangle(ptDrag, szDrag)
                If Not rcDrag.Contains(e.X, e.Y) Then
                    ClearCutNode()
                    mbDragging = True
                    mbDragHasLeftControl = False
                    msTempFileName = ""
                    ' The temporary file that is created is deleted straight away and only its
                    ' path is kept. The name is then replaced by the workflow's own file name in
                    ' the temp folder, or given an .xml extension if the workflow is unsaved, so
                    ' drop targets receive a recognisable XML file.
                    msTempFileName = Esri.Apf.Common.IO.FileName.GetTempFileName()
                    File.Delete(msTempFileName)
                    If mCurrentWorkflow.FileName.Length > 0 Then
                        msTempFileName = Esri.Apf.Common.IO.FileName.GetPathFromFile(msTempFileName, True) & Esri.Apf.Common.IO.FileName.GetFileNameFromPath(mCurrentWorkflow.FileName)
                    Else
                        msTempFileName = msTempFileName.Substring(0, msTempFileName.LastIndexOf(".")) & ".xml"
                    End If
                    Try
                        Log("Write workflow to temp file '" & msTempFileName & "'")
                        ' If the workflow cannot be written, the drag is abandoned and mptInitial
                        ' is cleared, so a new press is needed before another attempt.
                        WriteWorkflowToFile(msTempFileName, True, False)
                    Catch ex As Exception
                        MsgBox(My.Resources.sDragDropError, MsgBoxStyle.Exclamation, My.Resources.sDragDropErrorCaption)
                        mbDragging = False
                        mptInitial = Point.Empty
                        Exit Sub
                    End Try
                    asFiles = New String() {msTempFileName}
                    oData = New DataObject(DataFormats.FileDrop, asFiles)
                    Log("Beginning tvwSteps.DoDragDrop")
                    Try
                        ' DoDragDrop returns once the button is released, so the flags reset
                        ' below apply only after the drag is over. The temporary file is kept:
                        ' the drop target may read it after that.
                        tvwsteps.DoDragDrop(oData, DragDropEffects.All)
                    Catch ex As Exception
                        LogException("tvwSteps_MouseMove exception initiating tvwSteps.DoDragDrop:", ex)
                    End Try
                    Log("DoDragDrop is complete")
                    mbDragging = False
                    If msTempFileName.Length > 0 Then
                        msTempFileName = ""
                    End If
                End If
            End If
        ElseIf Not ShowToolbar And e.Button = MouseButtons.None AndAlso mMode <> enumTAMode.modeViewOnly Then
            If tbarTaskAssistant.DisplayRectangle.Contains(e.X, e.Y) Then
                If Not tbarTaskAssistant.Visible Then
                    Log("tvwsteps_MouseMove: Make tbarTaskAssistant.Visible = True")
                    tbarTaskAssistant.Visible = True
                End If
            ElseIf tbarTaskAssistant.Visible Then
                Log("tvwsteps_MouseMove: Make tbarTaskAssistant.Visible = False")
                tbarTaskAssistant.Visible = False
            End If
        End If
    End Sub

    Private Sub tvwSteps_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvwsteps.MouseUp
        ' Clearing the origin means the next press records a fresh drag start point.
        mptInitial = Point.Empty
        ' A Shift+click's selection stays ignored until the button is up, since the tree may
        ' select the pressed node once more on release.
        mbIgnoreSelect = False
        If e.Button = MouseButtons.Right Then
            Dim oStep As StepInfo = GetStepAt(e.X, e.Y)
            If oStep IsNot Nothing AndAlso oStep.ReadOnly Then
                Return
            End If
            ' The menu is reattached and shown only when it was detached and the control is not
            ' view-only. If the validation-items form exists, the menu appears only while that
            ' form is hidden.
            If tvwsteps.ContextMenu Is Nothing And Not (Mode = enumTAMode.modeViewOnly) Then
                Dim ptMenu As Point
                If frmValidationItems IsNot Nothing Then
                    If Not frmValidationItems.Visible Then
                        tvwsteps.ContextMenu = ctxmenuWorkflow
                        If Not SupressEvents Then
                            Me.OnContextMenuChanged(EventArgs.Empty)
                        End If
                        Log("tvwSteps_MouseUp: Show ContextMenu")
                        ptMenu = New Point(e.X, e.Y)
                        tvwsteps.ContextMenu.Show(tvwsteps, ptMenu)
                    End If
                Else
                    tvwsteps.ContextMenu = ctxmenuWorkflow
                    If Not SupressEvents Then
                        Me.OnContextMenuChanged(EventArgs.Empty)
                    End If
                    Log("tvwSteps_MouseUp: Show ContextMenu")
                    ptMenu = New Point(e.X, e.Y)
                    tvwsteps.ContextMenu.Show(tvwsteps, ptMenu)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' All keys are ignored while validation is showing. Shortcuts are decoded here only when
    ''' mbHandleShortCutKeysManually is set; otherwise only Ctrl+F12 is acted on.
    ''' </summary>
    Private Sub tvwSteps_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tvwsteps.KeyDown
        Dim wParam As IntPtr
        If LogEvents Then
            Me.Log("T.A. tvwSteps_KeyDown: key code [" & CInt(e.KeyCode) & "], KeyValue ASC: '" & e.KeyValue & "', InArcmap: " & mbRunningInArcmap)
        End If
        If ValidatingSteps Then
            Return
        End If
        If mbHandleShortCutKeysManually Then
            Select Case e.KeyCode
                Case Keys.N
                    If e.Control Then
                        AddNewWorkflowNode()
                    End If
                Case Keys.O
                    ' Ctrl+O is blocked entirely when RestrictGUIOpenCloseMode is on. Otherwise it
                    ' resets the control before opening, and the empty path is handed to
                    ' OpenWorkflow.
                    If RestrictGUIOpenCloseMode Then
                        Return
                    End If
                    If e.Control Then
                        Reset()
                        OpenWorkflow("")
                    End If
                Case Keys.S
                    If e.Control Then
                        SaveWorkflow(False, True)
                    End If
                Case Keys.C
                    If e.Control Then
                        CopyWorkflow(True)
                    End If
                Case Keys.V
                    If e.Control Then
                        ' Paste follows the menu item's enabled state, so the keyboard cannot
                        ' paste when the menu would refuse.
                        If mnuPasteWorkflow.Enabled Then
                            PasteWorkflow(False, enumPasteSteps.enumPasteWorkflow, True)
                        End If
                    End If
                Case Keys.H
                    If e.Control Then
                        ShowToolbar = Not mbShowToolbar
                    End If
                Case Keys.Insert
                    AddNewStepNode(True)
                Case Keys.D
                    If e.Control And e.Shift Then
                        DoDeleteStep(tvwsteps.SelectedNode)
                    End If
                Case Keys.F2
                    RenameStepNode(False)
                Case Keys.F12
                    ' Ctrl+F12 toggles only between design and execute-only; any other mode stays
                    ' as it is.
                    If e.Control Then
                        If CanChangeMode Then
                            If Mode = enumTAMode.modeDesign Then
                                Mode = enumTAMode.modeExecuteOnly
                            ElseIf Mode = enumTAMode.modeExecuteOnly Then
                                Mode = enumTAMode.modeDesign
                            End If
                        End If
                    End If
                Case Keys.F5
                    RefreshControlForArcmap()
                ' Unhandled keys, other than a bare Ctrl or Shift, are passed on to the parent
                ' window in mhArcMapParentHwnd by focusing it and posting WM_KEYDOWN with the key
                ' value. A handle of -1 turns this forwarding off.
                Case Else
                    If Not (e.KeyCode = Keys.ControlKey) And Not (e.KeyCode = Keys.ShiftKey) AndAlso mhArcMapParentHwnd <> -1 Then
                        wParam = New IntPtr(e.KeyValue)
                        Dim hWnd As IntPtr = New IntPtr(mhArcMapParentHwnd)
                        SetFocus(hWnd)
                        PostMessage(hWnd, WM_KEYDOWN, wParam, IntPtr.Zero)
                    End If
            End Select
        ElseIf e.Control And e.KeyCode = Keys.F12 AndAlso CanChangeMode Then
            If Mode = enumTAMode.modeDesign Then
                Mode = enumTAMode.modeExecuteOnly
            ElseIf Mode = enumTAMode.modeExecuteOnly Then
                Mode = enumTAMode.modeDesign
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped while mbIgnoreEvents is set, as during drag hover.
    ''' </summary>
    Private Sub tvwSteps_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvwsteps.BeforeSelect
        If LogEvents Then
            Log("T.A. tvwSteps_BeforeSelect")
        End If
        If Not mbIgnoreEvents AndAlso e.Node IsNot Nothing Then
            Dim oStep As StepInfo = CType(e.Node.Tag, StepInfo)
            ' A step shown as disabled-but-executed becomes plain executed once it is selected,
            ' but only when steps are unlocked, order is not enforced and step state is displayed.
            If oStep.Status = StepInfo.enumStepStatus.enumDisabledExecuted AndAlso Not LockSteps And Not EnforceStepOrder And mbShowStepState Then
                oStep.Status = StepInfo.enumStepStatus.enumStepExecuted
            End If
            OnBeforeStepSelected(New StepEventArgs(oStep))
        End If
    End Sub

    ''' <summary>
    ''' Work tied to the step runs only when events are not ignored and no collapse is in progress,
    ''' since collapsing can move the selection to the parent. The toolbar and menu refresh and
    ''' EnsureVisible run in every case.
    ''' </summary>
    Private Sub tvwSteps_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwsteps.AfterSelect
        If LogEvents Then
            Log("T.A. tvwSteps_AfterSelect")
        End If
        Dim oStep As StepInfo = Nothing
        If Not mbIgnoreEvents Then
            If tvwsteps.SelectedNode IsNot Nothing AndAlso Not mbCollapsing Then
                oStep = CType(tvwsteps.SelectedNode.Tag, StepInfo)
                ' Selecting a step that has children expands it.
                If tvwsteps.SelectedNode.Nodes.Count > 0 Then
                    If Not tvwsteps.SelectedNode.IsExpanded Then
                        tvwsteps.SelectedNode.Expand()
                    End If
                End If
            End If
            If oStep IsNot Nothing Then
                ' During validation, the validation-items form is moved to the same step and given
                ' focus.
                If ValidatingSteps Then
                    frmValidationItems.SelectStep(oStep)
                    frmValidationItems.Focus()
                End If
                OnAfterStepSelected(New StepEventArgs(oStep))
            End If
        End If
        EnableToolbarButtons(tvwsteps.SelectedNode)
        EnableStepMenuItems(tvwsteps.SelectedNode)
        If e.Node IsNot Nothing Then e.Node.EnsureVisible()
    End Sub

    ''' <summary>
    ''' The node icon switches to the style's open image before expansion and back to the default
    ''' image before collapse, with the step's state taken into account when ShowStepState is on.
    ''' </summary>
    Private Sub tvwsteps_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvwsteps.BeforeExpand
        If LogEvents Then
            Log("T.A. tvwsteps_BeforeExpand")
        End If
        If e.Node IsNot Nothing Then
            Dim oStep As StepInfo = CType(e.Node.Tag, StepInfo)
            e.Node.ImageIndex = GetStyleImage(oStep, enumStyleImageType.OpenImage, ShowStepState)
        End If
    End Sub

    Private Sub tvwsteps_AfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwsteps.AfterExpand
        If LogEvents Then
            Log("T.A. tvwsteps_AfterExpand")
        End If
        Me.Focus()
    End Sub

    Private Sub tvwsteps_BeforeCollapse(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvwsteps.BeforeCollapse
        If LogEvents Then
            Log("T.A. tvwsteps_BeforeCollapse")
        End If
        If e.Node IsNot Nothing Then
            Dim oStep As StepInfo = CType(e.Node.Tag, StepInfo)
            e.Node.ImageIndex = GetStyleImage(oStep, enumStyleImageType.DefaultImage, ShowStepState)
        End If
        ' mbCollapsing stays set until AfterCollapse, which keeps AfterSelect from acting on
        ' selection changes made during the collapse.
        mbCollapsing = True
    End Sub

    Private Sub tvwsteps_AfterCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwsteps.AfterCollapse
        If LogEvents Then
            Log("T.A. tvwsteps_AfterCollapse")
        End If
        mbCollapsing = False
        Me.Focus()
    End Sub

    ''' <summary>
    ''' A null label means the edit was cancelled or left unchanged, and an empty label is refused.
    ''' Either way the node keeps its old text.
    ''' </summary>
    Private Sub tvwsteps_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles tvwsteps.AfterLabelEdit
        If LogEvents Then
            Log("T.A. tvwsteps_AfterLabelEdit")
        End If
        Dim oNode As TreeNode = e.Node
        If e.Label IsNot Nothing Then
            If e.Label.Length = 0 Then
                e.CancelEdit = True
            Else
                oNode.EndEdit(False)
                Dim oStep As StepInfo = CType(e.Node.Tag, StepInfo)
                oStep.Name = e.Label
                ' Renaming the root node also renames the workflow title.
                If oNode Is tvwsteps.Nodes(0) Then
                    mCurrentWorkflow.Title = oStep.Name
                End If
                OnStepLabelEdited(New StepLabelEditEventArgs(oStep))
            End If
        Else
            e.CancelEdit = True
        End If
        ' LabelEdit is turned off after each edit, so labels cannot be edited by clicking until
        ' editing is enabled again.
        tvwsteps.LabelEdit = False
    End Sub

    ''' <summary>
    ''' Copy is offered for this control's own drag or for data that passes CheckData; anything else
    ''' shows no effect.
    ''' </summary>
    Private Sub tvwSteps_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles tvwsteps.DragOver
        e.Effect = DragDropEffects.None
        If mbDragging Then
            e.Effect = DragDropEffects.Copy
        ElseIf CheckDragDropData(e) Then
            e.Effect = DragDropEffects.Copy
        Else
            Return
        End If
        ' The node under the pointer is highlighted as a drop hint. Event handling is switched off
        ' meanwhile so hover does not raise selection events, and the previous flag is restored in
        ' Finally. DragEventArgs coordinates are in screen space, hence PointToClient.
        Dim bIgnoreEvents As Boolean = mbIgnoreEvents
        Try
            mbIgnoreEvents = True
            tvwsteps.SelectedNode = tvwsteps.GetNodeAt(tvwsteps.PointToClient(New Point(e.X, e.Y)))
        Finally
            mbIgnoreEvents = bIgnoreEvents
        End Try
    End Sub

    Private Sub tvwSteps_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles tvwsteps.DragEnter
        e.Effect = DragDropEffects.None
        If CheckDragDropData(e) Then
            e.Effect = DragDropEffects.Copy
            ' Entering with acceptable data resets mbDragHasLeftControl, which DragLeave sets.
            mbDragHasLeftControl = False
        End If
    End Sub

    ''' <summary>
    ''' A drop of this control's own drag changes nothing. Other drops replace the content, and
    ''' mbIsDirty ends at its value from before the drop whatever the reads set it to.
    ''' </summary>
    Private Sub tvwSteps_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles tvwsteps.DragDrop
        If e.Data Is Nothing Then
            Return
        End If
        Dim bWasDirty As Boolean = mbIsDirty
        Dim asFiles() As String
        Dim sXml As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            If mbDragging Then
                Log("tvwSteps_DragDrop: dropped on ourselves")
            Else
                ClearCutNode()
                Log("tvwSteps_DragDrop: file drop")
                asFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
                Dim i As Integer
                ' Every dropped file is read in turn. After the loop i is one past the last index,
                ' so asFiles(i - 1) is the last file, which becomes the workflow's file name if it
                ' has none.
                For i = 0 To asFiles.GetUpperBound(0)
                    Log("tvwSteps_DragDrop: reading '" & asFiles(i) & "'")
                    ReadWorkflowFromFile(asFiles(i), True)
                Next
                If tvwsteps.Nodes.Count > 0 Then
                    If mCurrentWorkflow.FileName Is Nothing OrElse mCurrentWorkflow.FileName.Length = 0 Then
                        mCurrentWorkflow.FileName = asFiles(i - 1)
                    End If
                    If bWasDirty Then
                        mbIsDirty = bWasDirty
                    Else
                        mbIsDirty = False
                    End If
                End If
            End If
        ElseIf e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(GetType(String)) Then
            Log("tvwSteps_DragDrop: text drop")
            ClearCutNode()
            ' The text is fetched as System.String with conversion allowed, so both Text and
            ' String formats yield the XML.
            sXml = CStr(e.Data.GetData("System.String", True))
            Log("tvwSteps_DragDrop: loading workflow...")
            ReadWorkflowFromXML(Nothing, Nothing, sXml, True)
            If bWasDirty Then
                mbIsDirty = bWasDirty
            Else
                mbIsDirty = False
            End If
        Else
            Log("tvwSteps_DragDrop: not interested in format")
            Return
        End If
    End Sub

    Private Sub tvwSteps_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles tvwsteps.DragLeave
        mbDragHasLeftControl = True
    End Sub

    Protected Function CheckClipboardData() As Boolean
        Return CheckData(Clipboard.GetDataObject())
    End Function

    Protected Function CheckDragDropData(ByVal e As DragEventArgs) As Boolean
        Return CheckData(e.Data)
    End Function

    ''' <summary>
    ''' Gate shared by clipboard and drag-drop checks: data must exist, carry a file-drop or text
    ''' format, and the control must not be view-only.
    ''' </summary>
    Private Function CheckData(ByVal Data As IDataObject) As Boolean
        If Data Is Nothing Then
            Log("CheckData: data does not exist")
            Return False
        End If
        If Not Data.GetDataPresent(DataFormats.FileDrop) And Not Data.GetDataPresent(DataFormats.Text) And Not Data.GetDataPresent(GetType(String)) Then
            Log("CheckData: data does not have proper format")
            Return False
        End If
        If Mode = enumTAMode.modeViewOnly Then
            Return False
        End If
        Dim sData As String
        ' The file-drop format is checked first, so text riding along with files is ignored. Only
        ' the first file is tested, and ".xml" may appear anywhere in its lower-cased name; for
        ' example "a.XML.bak" passes.
        If Data.GetDataPresent(DataFormats.FileDrop) Then
            Try
                Dim asFiles() As String = CType(Data.GetData(DataFormats.FileDrop, True), String())
                If asFiles(0).ToLower().LastIndexOf(".xml") < 0 Then
                    Log("CheckData: file does not have xml suffix")
                    Return False
                End If
            Catch ex As Exception
                Log("CheckData: exception in DataFormats.FileDrop")
                Return False
            End Try
        ElseIf Data.GetDataPresent(DataFormats.Text) Or Data.GetDataPresent(GetType(String)) Then
            Try
                sData = CStr(Data.GetData("System.String", True))
                If sData Is Nothing Then
                    Log("CheckData: conversion of data to String failed")
                    Return False
                End If
                ' The test for text is case-sensitive and needs an XML declaration somewhere in
                ' the string. Any exception while reading the data counts as rejection.
                If sData.IndexOf("<?xml version") = -1 Then
                    Log("CheckData: data is String but is not xml")
                    Return False
                End If
            Catch ex As Exception
                Log("CheckData: exception in DataFormats.Text")
                Return False
            End Try
        End If
        Return True
    End Function

End Class
