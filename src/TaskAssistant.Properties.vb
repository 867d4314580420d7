' Part of the TaskAssistant control that connects designer and runtime settings to private fields,
' the toolbar, the menus, the steps tree view (tvwsteps) and the current workflow object
' (mCurrentWorkflow). Most setters store a field, then call ToggleUIVisibility, RefreshAllSteps or
' ResetNodes, and then a protected On* wrapper. Each wrapper updates buttons or menus, optionally
' logs, and raises its public event unless the shared SupressEvents flag (mbIgnoreEvents) is set.
' Step queries walk tvwsteps and read each node's Tag as a StepInfo, so every node must carry its
' step in Tag. The end-of-load and end-of-write wrappers keep the file name, the MRU list, the
' workflow title and the description in step with the tree before they notify listeners.
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Windows
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Drawing.Design
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Common.Logging
Imports Esri.Apf.Common.CommonUtils
Imports Esri.Apf.Common.CommonUtils.StringUtils

Partial Public Class TaskAssistant
  Inherits Esri.Apf.Windows.Controls.BaseControl

#Region "The TaskAssistant UserControl: Basic Properties"
  '----------------------------------------------------
  ' The TaskAssistant UserControl: Basic Properties
  '----------------------------------------------------
  <Browsable(False)> _
  Public Shared ReadOnly Property ApplicationName() As String
    Get
      ' Shared constant, so it is the same for every instance; Browsable(False) keeps it out of
      ' the property grid.
      Return "TaskAssistant"
    End Get
  End Property
#End Region

#Region "The TaskAssistant UserControl: Public Properties"
  '-------------------------------------------
  ' The TaskAssistant UserControl: Properties
  '-------------------------------------------
  <Category("Appearance")> _
    <Description("Show or hide the task assistant toolbar")> _
    <DefaultValue(True)> _
  Public Property ShowToolbar() As Boolean
    Get
      Return mbShowToolbar
    End Get
    Set(ByVal value As Boolean)
      ' The field is stored first because ToggleUIVisibility and OnChangeToolbarVisibility read
      ' the new value back through ShowToolbar, for example to switch the menu text between hide
      ' and show.
      mbShowToolbar = value
      ' Show/Hide the toolbar
      ToggleUIVisibility()
      ' The toolbar, not the control, is passed as the event sender by this wrapper.
      OnChangeToolbarVisibility(EventArgs.Empty)
      Me.Invalidate()
    End Set
  End Property
  <Category("Appearance"), _
   Description("Show or hide the description tooltips when mouse hovers over a node"), _
   DefaultValue(False)> _
  Public Property ShowTooltips() As Boolean
    Get
      Return mbShowDescTooltip
    End Get
    Set(ByVal value As Boolean)
      mbShowDescTooltip = value
      ' Turning tooltips off also hides a tooltip form that is already showing; turning them on
      ' shows nothing straight away.
      If Not mbShowDescTooltip AndAlso frmDescTooltip IsNot Nothing Then
        frmDescTooltip.Hide()
      End If
    End Set
  End Property
  <Browsable(True), _
   DefaultValue(CInt(enumTAMode.modeViewOnly)), _
    Category("Appearance"), _
    Description("Set the Task Assistant mode.")> _
  Public Property Mode() As enumTAMode
    Get
      Return mMode
    End Get
    Set(ByVal value As enumTAMode)
      ' Logs the old and new mode before the field changes, so the log shows the transition.
      Log("Mode Changed: Was: >" & CStr(mMode) & "<, Is: >" & CStr(value) & "<")
      mMode = value
      ' View-only mode forces CanChangeMode to False. Leaving view-only later does not set it
      ' back, so a host that wants the Ctrl-F12 toggle again must reset CanChangeMode itself.
      If mMode = enumTAMode.modeViewOnly Then
        Me.CanChangeMode = False
      End If
      ToggleUIVisibility()
      OnChangeMode(EventArgs.Empty)
    End Set
  End Property
  <Browsable(True), _
   Description("Indicates whether the user is able to alter Mode with Ctrl-F12 keys."), _
   DefaultValue(True), _
   Category("Appearance")> _
  Public Property CanChangeMode() As Boolean
    Get
      Return mbCanChangeMode
    End Get
    Set(ByVal value As Boolean)
      ' Concatenating a Boolean with & writes "True" or "False" into the log text.
      Log("CanChangeMode Changed: Was: >" & mbCanChangeMode & "<, Is: >" & value & "<")
      mbCanChangeMode = value
    End Set
  End Property
  <Browsable(True), _
    Category("Appearance"), _
    Description("In Restrict GUI Open/Close Mode, the user is not able to open or close workflow files interactively."), _
    DefaultValue(False)> _
  Public Property RestrictGUIOpenCloseMode() As Boolean
    Get
      Return mbRestrictGUIOpenClose
    End Get
    Set(ByVal value As Boolean)
      ' Same order as Mode: log, store, update the UI, then raise the change event through the
      ' wrapper.
      Log("RestrictOpenClose Changed: Was: >" & mbRestrictGUIOpenClose & "<, Is: >" & value & "<")
      mbRestrictGUIOpenClose = value
      ToggleUIVisibility()
      OnChangeRestrictGUIOpenCloseMode(EventArgs.Empty)
    End Set
  End Property

  ''' <summary>
  ''' The getter always returns the placeholder "(Collection)", so the property grid shows a label
  ''' and opens StepInfoStyleItemEditor; values set through the property are discarded.
  ''' </summary>
  <Editor(GetType(StepInfoStyleItemEditor), GetType(UITypeEditor)), _
    Category("Appearance"), Description("The available workflow node styles for symbolizing workflow steps.")> _
  Public Overloads Property NodeStyles() As String
    Get
      Return "(Collection)"
    End Get
    Set(ByVal value As String)
      ' Ignore sets for this TaskAssistant, otherwise all styles (even defaults) would have to be serialized
    End Set
  End Property

  <DefaultValue(False), _
    Description("Show checkboxes next to the Task Assistant steps in the treeview"), _
    Category("Appearance")> _
  Public Property ShowCheckBoxes() As Boolean
    Get
      Return mbShowCheckBoxes
    End Get
    Set(ByVal value As Boolean)
      mbShowCheckBoxes = value
      ' The caller's suppress flag is saved and restored in Finally, so handlers run by changing
      ' the tree view's CheckBoxes see events suppressed, and an outer suppression survives this
      ' nested one.
      Dim bSupressEvents As Boolean = mbIgnoreEvents
      Try
        mbIgnoreEvents = True
        tvwsteps.CheckBoxes = mbShowCheckBoxes
        ' The auto-check menu item is enabled only while checkboxes are shown, because
        ' auto-checking has nothing to act on without them.
        mnuAutoCheck.Enabled = mbShowCheckBoxes
      Finally
        mbIgnoreEvents = bSupressEvents
      End Try
    End Set
  End Property

  <Description("Show the Auto Check On Select context menu item"), _
  Category("Appearance"), _
   DefaultValue(True)> _
  Public Property ShowAutoCheckOnSelectMenu() As Boolean
    Get
      Return mbShowAutoCheckOnSelectMenu
    End Get
    Set(ByVal value As Boolean)
      mbShowAutoCheckOnSelectMenu = value
      ' This controls visibility only; ShowCheckBoxes separately controls whether the same item is
      ' enabled.
      mnuAutoCheck.Visible = mbShowAutoCheckOnSelectMenu
    End Set
  End Property

  <Category("Appearance"), _
  Description("If checkboxes are shown, check them automatically when a step is selected."), _
  DefaultValue(False)> _
  Public Property AutoCheckOnSelect() As Boolean
    Get
      ' Stored as mbAutoUpdateCheckBoxes, which RefreshStep reads when it decides whether to check
      ' executed steps.
      Return mbAutoUpdateCheckBoxes
    End Get
    Set(ByVal value As Boolean)
      mbAutoUpdateCheckBoxes = value
    End Set
  End Property

  <Category("Appearance"), _
Description("If true, show the state of the step. State is displayed as a combination of checkbox status, image status, node font."), _
DefaultValue(True)> _
  Public Property ShowStepState() As Boolean
    Get
      Return mbShowStepState
    End Get
    Set(ByVal value As Boolean)
      ' Changing the flag re-applies check state and node styles to every step through
      ' RefreshAllSteps.
      mbShowStepState = value
      ' Update the step state for all the nodes
      RefreshAllSteps()
    End Set
  End Property
  ' 2.3.0: support the "suppress events" flag for TaskAssistant
  <Browsable(False)> _
  Public Property SupressEvents() As Boolean
    Get
      ' This is the same flag that ShowCheckBoxes and EnforceStepOrder raise for a moment. Every
      ' On* wrapper in this class except OnPaletteItemClicked checks it before raising its event.
      Return mbIgnoreEvents
    End Get
    Set(ByVal value As Boolean)
      mbIgnoreEvents = value
    End Set
  End Property
  <Browsable(False)> _
Public ReadOnly Property IgnoreSelect() As Boolean
    Get
      ' Read-only here; mbIgnoreSelect is only read in this part of the class.
      Return mbIgnoreSelect
    End Get
  End Property

  ' 4.2.10: add a property to get handle of Arcmap Parent (to use as Modal Value for 
  ' TestConnectivity dialog interaction)    
  <Category("Internal"), _
  Description("Handle to the Arcmap Parent. Provided via IContentsView"), _
  Browsable(False), DefaultValue(-1)> _
  Public Property ArcMapParentHwnd() As Integer
    Get
      ' DefaultValue(-1) marks -1 as the designer default for a handle that has not been supplied.
      Return mhArcMapParentHwnd
    End Get
    Set(ByVal value As Integer)
      mhArcMapParentHwnd = value
    End Set
  End Property

  <Browsable(False), _
   Description("Set at runtime to log events to the LogMonitor"), _
  Category("Internal")> _
  Public Property LogEvents() As Boolean
    Get
      Return mbLogEvents
    End Get
    Set(ByVal value As Boolean)
      mbLogEvents = value
    End Set
  End Property

  ' History mode setting
  <Browsable(False), Category("Internal"), _
  Description("Can the workflow be logged?")> _
  Public Property LogSteps() As Boolean
    Get
      ' LogSteps, LockSteps, EvaluateSteps and EnforceStepOrder read and write mCurrentWorkflow
      ' directly, so a workflow object must exist; each setter also marks the control dirty.
      Return mCurrentWorkflow.LogHistory
    End Get
    Set(ByVal value As Boolean)
      mCurrentWorkflow.LogHistory = value
      mbIsDirty = True
    End Set
  End Property
  <Browsable(False), Category("Internal"), _
  Description("Does the workflow lock steps after execution?")> _
  Public Property LockSteps() As Boolean
    Get
      Return mCurrentWorkflow.LockSteps
    End Get
    Set(ByVal value As Boolean)
      mCurrentWorkflow.LockSteps = value
      ' Locking changes how steps are shown, so every step's check state and style is re-applied
      ' before the control is marked dirty.
      RefreshAllSteps()
      mbIsDirty = True
    End Set
  End Property
  ' Logic mode setting
  <Browsable(False), Category("Internal"), _
  Description("Does the workflow perform evaluation checks?")> _
  Public Property EvaluateSteps() As Boolean
    Get
      Return mCurrentWorkflow.EvaluateSteps
    End Get
    Set(ByVal value As Boolean)
      ' Only the setting changes here; the evaluation itself runs later through DoEvaluateSteps,
      ' for example at the end of a load.
      mCurrentWorkflow.EvaluateSteps = value
      mbIsDirty = True
    End Set
  End Property
  ' Order setting
  <Browsable(False), Category("Internal"), _
   Description("Does the workflow enforce step order?")> _
  Public Property EnforceStepOrder() As Boolean
    Get
      Return mCurrentWorkflow.EnforceStepOrder
    End Get
    Set(ByVal value As Boolean)
      ' The nodes are reset with events suppressed, and the saved flag is restored in Finally. The
      ' control is marked dirty only if ResetNodes returns normally.
      Dim bSaveIgnore As Boolean = mbIgnoreEvents
      Try
        mCurrentWorkflow.EnforceStepOrder = value
        mbIgnoreEvents = True
        ResetNodes()
        mbIsDirty = True
      Catch ex As Exception
      Finally
        mbIgnoreEvents = bSaveIgnore
      End Try
    End Set
  End Property
  <Browsable(False), Category("Internal"), _
    Description("Set a flag indicating whether the control is running in Arcmap or not.")> _
  Public Property RunningInArcmap() As Boolean
    Get
      Return mbRunningInArcmap
    End Get
    Set(ByVal value As Boolean)
      mbRunningInArcmap = value
      ' Setting this to True also switches on manual shortcut-key handling; setting it to False
      ' leaves HandleShortCutKeysManually as it was.
      If mbRunningInArcmap Then
        mbHandleShortCutKeysManually = True
      End If
    End Set
  End Property
  ' Host can be an Arcmap control. In this case, certain API methods and button handling use ArcObjects
  ' in their implementation
  <Browsable(False), Category("Internal"), _
    Description("Set the host for the control")> _
  Public WriteOnly Property Host() As ITaskAssistantControlHost
    Set(ByVal value As ITaskAssistantControlHost)
      ' The host is write-only and may stay Nothing; UsingEditTemplates treats a missing host
      ' specially.
      mHost = value
    End Set
  End Property
  <Browsable(False), Category("Internal"), _
    Description("Returns the editTemplate setting")> _
Public ReadOnly Property UsingEditTemplates() As Boolean
    Get
      ' With no host this reports True; otherwise the host's answer is returned.
      Return mHost Is Nothing OrElse mHost.UsingEditTemplates()
    End Get
  End Property
  <Browsable(False), Category("Internal"), _
    Description("Flag to indicate if the key press 'logic' will be manual for menu shortcut keys")> _
  Public Property HandleShortCutKeysManually() As Boolean
    Get
      Return mbHandleShortCutKeysManually
    End Get
    Set(ByVal value As Boolean)
      mbHandleShortCutKeysManually = value
    End Set
  End Property

#End Region

#Region "The TaskAssistant UserControl: UI Elements Used"
  '-----------------------------------------
  ' The TaskAssistant UserControl: UI Elements
  '-----------------------------------------
#End Region

#Region "The TaskAssistant UserControl: Public Methods"
  '------------------------------------------------
  ' The TaskAssistant UserControl: Public Methods
  '------------------------------------------------
  <Browsable(False)> _
  Public ReadOnly Property TreeView() As TreeView
    Get
      ' Exposes the internal tree view itself, so callers can change nodes without going through
      ' the step methods.
      Return tvwsteps
    End Get
  End Property

  '
  ' Get the name of the currently open workflow file
  '
  <Browsable(False)> _
  Public ReadOnly Property WorkflowFile() As String
    Get
      Return mCurrentWorkflow.FileName
    End Get
  End Property
  Public ReadOnly Property WorkflowItem() As WorkflowInfo
    Get
      Return mCurrentWorkflow
    End Get
  End Property
  '
  ' Return the current workflow as xml
  '
  <Browsable(False)> _
  Public ReadOnly Property WorkflowXML() As String
    Get
      ' A new writer is built on each read and the whole workflow is serialized. On any exception
      ' the error is logged and an empty string is returned, so callers cannot tell a failure from
      ' an empty result by exceptions.
      Dim oWorkflowWriter As New WorkflowWriter(Me)
      Dim sWorkflowXML As String = ""
      Try
        sWorkflowXML = oWorkflowWriter.WriteWorkflowToString(Nothing, True)
      Catch ex As Exception
        LogException("WorkflowXML: cannot get workflow xml:", ex)
      End Try
      Return sWorkflowXML
    End Get
  End Property
  <Browsable(False)> _
  Public ReadOnly Property Steps() As ICollection
    Get
      ' GetNodeCount(True) counts nodes at every depth and is used only as the initial capacity.
      ' Each top node's Tag is added before CollectNodes runs on that node, so a top-level step
      ' comes before anything added for its subtree.
      Dim lStepCol As New ArrayList(tvwsteps.GetNodeCount(True))
      Dim nodeTop As TreeNode

      For Each nodeTop In tvwsteps.Nodes
        lStepCol.Add(nodeTop.Tag)
        CollectNodes(lStepCol, nodeTop)
      Next
      Return lStepCol
    End Get
  End Property

  ' This method will return a collection of steps.
  '   If ipStartStep = Nothing, then the collection will contain all the steps in workflow.
  '   If ipStartStep is not nothing, then the collection will start with ipStartStep and 
  '   continue to include all nodes following ipStartStep.
  '  This property has been deprecated - (FollowingSteps should be used instead)
  <Browsable(False), _
   Category("Internal")> _
Public ReadOnly Property Steps(ByVal ipStartStep As StepInfo) As ICollection
    Get
      ' With no start step the full list from Steps is returned.
      If ipStartStep Is Nothing Then
        Return Me.Steps
      End If
      Dim lStepCol As New ArrayList()
      Dim bFound As Boolean = False
      ' Only top-level nodes are compared with ipStartStep, by reference. From the first match on,
      ' that node and every later top-level node, each with its subtree, are added. Example: top
      ' nodes A, B, C with start B give B, B's subtree, C, C's subtree. A nested or absent start
      ' step gives an empty list.
      For Each nodeTop As TreeNode In tvwsteps.Nodes
        If nodeTop.Tag Is ipStartStep Then bFound = True
        If bFound Then
          lStepCol.Add(nodeTop.Tag)
          CollectNodes(lStepCol, nodeTop)
        End If
      Next
      Return lStepCol
    End Get
  End Property
  <Browsable(False), _
   Category("Internal")> _
  Public ReadOnly Property FollowingSteps(ByVal ipStartStep As StepInfo) As ICollection
    Get
      If ipStartStep Is Nothing Then
        Return Me.Steps
      End If
      Dim lStepCol As New ArrayList()
      Dim bFound As Boolean = False

      For Each nodeTop As TreeNode In tvwsteps.Nodes
        ' Unlike Steps(ipStartStep), matching the start step is left to the four-argument
        ' CollectNodes overload, which gets the start step and the found flag for each top-level
        ' node.
        CollectNodes(lStepCol, nodeTop, ipStartStep, bFound)
      Next

      Return lStepCol
    End Get
  End Property
  ' this collection represent collection of style names
  ' used in the current workflow
  <Browsable(False)> _
  Public ReadOnly Property CurrentWorkflowStyleNames() As StringCollection
    Get
      ' Collects each distinct style name once, in the order first seen. Steps without a NodeStyle
      ' are skipped, and reserved style names are kept, unlike CurrentWorkflowStyles.
      Dim stringStyles As New StringCollection()
      Dim stepCol As ICollection = Me.Steps
      Dim oStep As StepInfo
      For Each oStep In stepCol
        If Not oStep.NodeStyle Is Nothing AndAlso Not stringStyles.Contains(oStep.NodeStyle.Name) Then
          stringStyles.Add(oStep.NodeStyle.Name)
        End If
      Next oStep

      Return stringStyles
    End Get
  End Property


#End Region

#Region "The TaskAssistant UserControl: Step management"
  '------------------------------------------------------
  ' The TaskAssistant UserControl: Step management
  '------------------------------------------------------
  ' A collection of steps and the style names used in workflow
  ' should be unique
  <Browsable(False)> _
  Public ReadOnly Property CurrentWorkflowStyles() As StepInfoStyleList
    Get
      ' Same walk as CurrentWorkflowStyleNames, but it returns the style objects and drops names
      ' that StyleManager reports as reserved. Uniqueness is by name, so if two style objects
      ' share a name only the first one found is kept.
      Dim styleList As New StepInfoStyleList()
      Dim usedNames As New StringCollection()

      Dim stepCol As ICollection = Me.Steps
      Dim oStep As StepInfo
      For Each oStep In stepCol
        If Not oStep.NodeStyle Is Nothing AndAlso Not StyleManager.IsReservedStyleName(oStep.NodeStyle.Name) AndAlso Not usedNames.Contains(oStep.NodeStyle.Name) Then
          usedNames.Add(oStep.NodeStyle.Name)
          styleList.Add(oStep.NodeStyle)
        End If
      Next oStep

      Return styleList
    End Get
  End Property
  <Browsable(False)> _
  Public Property SelectedStep() As StepInfo
    Get
      ' Returns Nothing when no node is selected.
      Dim oSelStep As StepInfo = Nothing
      If tvwsteps.SelectedNode IsNot Nothing Then
        oSelStep = CType(tvwsteps.SelectedNode.Tag, StepInfo)
      End If
      Return oSelStep
    End Get
    Set(ByVal value As StepInfo)
      ' Assigning Nothing is ignored and leaves the current selection unchanged.
      If value Is Nothing Then
        Exit Property
      End If
      If value.TreeNode Is Nothing Then
        ' A step that is not attached to a tree node cannot be selected, so it is rejected.
        Throw New ArgumentException(My.Resources.sStepInvalidError)
      Else
        ' Change node name if needed
        If value.TreeNode.Text.CompareTo(value.Name) <> 0 Then
          ' RenameStep returns False outside design mode, so in other modes a node whose text
          ' differs from the step's Name keeps its old text while the selection still goes ahead.
          RenameStep(value, value.Name)
        End If
        ' Select node now.
        tvwsteps.SelectedNode = value.TreeNode
        ' Scrolls the newly selected node into view and forces a repaint of the tree.
        Me.tvwsteps.SelectedNode.EnsureVisible()
        Me.tvwsteps.Invalidate()
      End If
    End Set
  End Property

  <Browsable(False)> _
  Public Overrides Property ContextMenu() As ContextMenu
    Get
      ' At run time the workflow context menu is returned; in the designer the result is Nothing.
      ' The setter always throws, so the menu cannot be replaced.
      Dim oMenu As ContextMenu
      If Not Me.DesignMode Then
        oMenu = Me.ctxmenuWorkflow
      Else
        oMenu = Nothing
      End If
      Return oMenu
    End Get
    Set(ByVal value As ContextMenu)
      Throw New WarningException("This operation is not supported. The context menu cannot be changed")
    End Set
  End Property


  <Browsable(False)> _
  Public ReadOnly Property CountSteps() As Integer
    Get
      ' Counts top-level nodes only, so nested steps are not included; this can be smaller than
      ' the number of items in Steps.
      Return tvwsteps.Nodes.Count
    End Get
  End Property

  <Browsable(False)> _
  Public ReadOnly Property ValidatingSteps() As Boolean
    Get
      ' True only while the validation form exists and is visible.
      Return frmValidationItems IsNot Nothing AndAlso frmValidationItems.Visible
    End Get
  End Property

  '
  ' Get the step in the workflow treeview at the given location
  '
  Public Function GetStepAt(ByVal pt As Point) As StepInfo
    ' TreeView.GetNodeAt takes client coordinates of the tree view and returns Nothing when no
    ' node lies under the point, which gives a Nothing step.
    Dim nodeAt As TreeNode = tvwsteps.GetNodeAt(pt)
    Dim stepAt As StepInfo = Nothing
    If nodeAt IsNot Nothing Then
      stepAt = CType(nodeAt.Tag, StepInfo)
    End If
    Return stepAt
  End Function

  ' 3.3.09.25: add a convenience method to get the step by X,Y point
  Public Function GetStepAt(ByVal X As Integer, ByVal Y As Integer) As StepInfo
    ' Convenience overload that wraps the coordinates in a Point and defers to the Point version.
    Dim pt As New Point(X, Y)
    Return GetStepAt(pt)
  End Function

  Public Function GetNodeForStep(ByVal pStep As StepInfo) As TreeNode
    ' Returns the node reference held by the step itself, without searching the tree.
    Return pStep.TreeNode
  End Function
  ' 
  ' Update the current step info
  '
  Public Function UpdateStep(ByVal pStep As StepInfo) As Boolean
    ' Returns False for a missing step or outside design mode. A step with no node is added as a
    ' new step; otherwise the existing node is updated in place.
    If pStep Is Nothing Then Return False
    ' Only allow in Design Mode.
    If Me.Mode <> enumTAMode.modeDesign Then Return False
    If pStep.TreeNode Is Nothing Then
      AddNewStep(pStep)
    Else
      'when tags(the custom/node style is used tag for an item is changed, 
      'the caption seems to lose the Beta flag so the style information should be removed
      ' keep the style information
      Dim eFontStyle As FontStyle = FontStyle.Regular
      ' The font style is captured before RefreshNodeStyles, so a style change made by the refresh
      ' can be detected afterwards.
      If Not pStep.TreeNode.NodeFont Is Nothing Then eFontStyle = pStep.TreeNode.NodeFont.Style

      ' Update name and update node style for this node
      pStep.TreeNode.Text = pStep.Name
      Me.RefreshNodeStyles(pStep.TreeNode, False)

      ' If the updated step is the one marked for cut, the pending cut is cleared.
      If mNodeCut IsNot Nothing AndAlso pStep.CompareTo(mNodeCut.Tag) = 0 Then
        ClearCutNode()
      End If

      If Not pStep.TreeNode.NodeFont Is Nothing AndAlso eFontStyle <> pStep.TreeNode.NodeFont.Style Then
        ' Assigning the text to itself after the font style changed makes the tree view re-apply
        ' the caption under the new font, as the comment above describes.
        pStep.TreeNode.Text += ""
      End If
      ' 4.3.09 fix IE 1263
      mbIsDirty = True
      ' Only the existing-node path marks the control dirty and raises StepUpdated here; the
      ' new-step path relies on AddNewStep.
      OnStepUpdated(New StepEventArgs(pStep))
    End If

    'sync workflow name and description
    Dim oStep As StepInfo = FindFirstWorkflowStep()
    ' 4.3.09 fix IE 1263
    mCurrentWorkflow.Title = oStep.Name
    ' On both paths the workflow title and description are copied from the first workflow step, so
    ' editing that step renames the workflow.
    mCurrentWorkflow.Description = oStep.Description

    Return True
  End Function

  ' Refresh step properties: image, checkbox based on its current state
  Private Sub RefreshAllSteps()
    ' Walks every step returned by Steps, nested ones included.
    Dim oSteps As ICollection = Me.Steps
    For Each oStep As StepInfo In oSteps
      Me.RefreshStep(oStep)
    Next
  End Sub

  ''' <summary>
  ''' Executed steps are unchecked when ShowStepState is off, checked when it is on and
  ''' AutoCheckOnSelect is set, and left alone otherwise. Non-executed steps are always unchecked.
  ''' Styles are then refreshed, and the result is False only for a missing step.
  ''' </summary>
  Public Function RefreshStep(ByVal pStep As StepInfo) As Boolean
    If pStep Is Nothing Then Return False
    ' Update state-related node properties
    If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted Then
      ' Modify checked state of node based on step state
      If Not mbShowStepState Then
        pStep.TreeNode.Checked = False
      Else
        If Me.mbAutoUpdateCheckBoxes Then
          pStep.TreeNode.Checked = True
        End If
      End If
    Else
      pStep.TreeNode.Checked = False
    End If
    ' Make sure image/font is set correctly
    Me.RefreshNodeStyles(pStep.TreeNode, False)
    Return True
  End Function

  ''' <summary>
  ''' Returns False outside design mode or for a step with no node. Otherwise it sets both the step
  ''' name and the node text, clears a matching cut, raises StepLabelEdited and marks the control
  ''' dirty.
  ''' </summary>
  Public Function RenameStep(ByVal pStep As StepInfo, ByVal sLabel As String) As Boolean
    ' Only allow in Design Mode.
    If Me.Mode <> enumTAMode.modeDesign Then Return False
    If pStep.TreeNode Is Nothing Then Return False
    ' Update name and update node style for this node
    pStep.Name = sLabel
    pStep.TreeNode.Text = pStep.Name
    If mNodeCut IsNot Nothing AndAlso pStep.CompareTo(mNodeCut.Tag) = 0 Then
      ClearCutNode()
    End If
    OnStepLabelEdited(New StepLabelEditEventArgs(pStep))
    mbIsDirty = True
    Return True
  End Function


  '
  ' This method replaces the removed IStepManagerControl.ClearSteps method
  '
  Public Sub ClearAllSteps()
    ' The cut node is cleared together with the nodes, so no reference to a removed node remains.
    ' Workflow title, description and dirty state are left unchanged.
    tvwsteps.Nodes.Clear()
    ClearCutNode()
    OnClearSteps(EventArgs.Empty)
  End Sub

#End Region

#Region "The TaskAssistant UserControl: Helper Routines"
  Public Overrides Sub Refresh()
    ' The base refresh is followed by an explicit refresh of the steps tree view.
    MyBase.Refresh()
    tvwsteps.Refresh()
  End Sub

  Protected Sub RemoveFromMRUList(ByVal sWorkflow As String)
    ' In view-only mode the MRU list is left untouched.
    If Me.Mode = enumTAMode.modeViewOnly Then Return
    mruWorkflows.RemoveMenuItem(sWorkflow)
  End Sub

  Protected Sub AddToMRUList(ByVal sWorkflow As String)
    If Me.Mode = enumTAMode.modeViewOnly Then Return
    mruWorkflows.AddMenuItem(sWorkflow)
  End Sub

#End Region

#Region "The TaskAssistant UserControl: Private Events"
  '----------------------------------------------------
  ' The TaskAssistant UserControl: Private Event Wrappers
  '----------------------------------------------------
  Protected Sub OnChangeToolbarVisibility(ByVal e As EventArgs)
    ' The menu text always reflects the current ShowToolbar value, whether or not events are
    ' suppressed.
    If Me.ShowToolbar Then
      mnuShowToolbar.Text = My.Resources.sToolbarHide
    Else
      mnuShowToolbar.Text = My.Resources.sToolbarShow
    End If
    If mbLogEvents Then Log("T.A.: OnChangeToolbarVisibility. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent ChangeToolbarVisibility(tbarTaskAssistant, e)
    End If
  End Sub

  Protected Sub OnChangeMode(ByVal e As EventArgs)
    ' Toolbar buttons and step menu items are re-enabled for the selected node, which may be
    ' Nothing, even when events are suppressed; only the public event depends on the flag.
    EnableToolbarButtons(tvwsteps.SelectedNode)
    EnableStepMenuItems(tvwsteps.SelectedNode)
    If mbLogEvents Then Log("T.A.: OnChangeMode. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent ChangeMode(Me, e)
    End If
  End Sub

  Protected Sub OnChangeRestrictGUIOpenCloseMode(ByVal e As EventArgs)
    EnableToolbarButtons(tvwsteps.SelectedNode)
    EnableStepMenuItems(tvwsteps.SelectedNode)
    If mbLogEvents Then Log("T.A.: OnChangeRestrictGUIOpenCloseMode. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent ChangeRestrictGUIOpenCloseMode(Me, e)
    End If
  End Sub

  Protected Sub OnInitTaskAssistant(ByVal e As EventArgs)
    If mbLogEvents Then
      Log("T.A.: OnInitTaskAssistant. SuppressEvents: " & SupressEvents)
    End If
    If Not Me.SupressEvents Then
      RaiseEvent InitTaskAssistant(Me, e)
    End If
  End Sub

  ''' <summary>
  ''' This event is raised whether or not events are suppressed, and the log entry uses a different
  ''' name from the method.
  ''' </summary>
  Protected Sub OnPaletteItemClicked(ByVal e As ArcGISToolStripMenuItemEventArgs)
    If mbLogEvents Then
      Log("T.A.: OnCmdItemMenuClicked. SuppressEvents: " & SupressEvents)
    End If
    RaiseEvent PaletteItemClicked(Me, e)
  End Sub
  Protected Sub OnAfterValidateNodes(ByVal e As ValidateWorkflowEventArgs)
    If mbLogEvents Then Log("T.A.: OnAfterValidateNodes. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent AfterValidateNodes(Me, e)
    End If
  End Sub
  Protected Sub OnAfterResetNodes(ByVal e As EventArgs)
    If mbLogEvents Then
      Log("T.A.: OnAfterResetNodes. SuppressEvents: " & SupressEvents)
    End If
    If Not Me.SupressEvents Then
      RaiseEvent AfterResetNodes(Me, e)
    End If
  End Sub
  Protected Sub OnAfterResetNode(ByVal e As StepEventArgs)
    If mbLogEvents Then Log("T.A.: OnAfterResetNode. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent AfterResetNode(Me, e)
    End If
  End Sub

  Protected Sub OnNewWorkflow(ByVal e As WorkflowEventArgs)
    ' A new workflow always enables the workflow menu items, then refreshes buttons and step menus
    ' for the current selection.
    EnableWorkflowMenuItems(True)
    EnableToolbarButtons(tvwsteps.SelectedNode)
    EnableStepMenuItems(tvwsteps.SelectedNode)
    If mbLogEvents Then
      Log("T.A.: OnNewWorkflow. SuppressEvents: " & SupressEvents)
    End If
    If Not Me.SupressEvents Then
      RaiseEvent NewWorkflow(Me, e)
    End If
  End Sub
  Protected Sub OnBeginLoadWorkflowFile(ByVal e As WorkflowEventArgs)
    If mbLogEvents Then Log("T.A.: OnBeginLoadWorkflowFile. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent BeginLoadWorkflowFile(Me, e)
    End If
  End Sub
  Protected Sub OnBeginLoadWorkflowXML(ByVal e As WorkflowXMLEventArgs)
    If mbLogEvents Then Log("T.A.: OnBeginLoadWorkflowXML. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent BeginLoadWorkflowXML(Me, e)
    End If
  End Sub
  Protected Sub OnEndLoadWorkflowFile(ByVal e As WorkflowEventArgs)
    ' Keep up with the mru list
    If mCurrentWorkflow.FileName.Length > 0 AndAlso String.Compare(mCurrentWorkflow.FileName, e.WorkflowFileName, True) <> 0 Then
      AddToMRUList(mCurrentWorkflow.FileName)
    End If
    mCurrentWorkflow.FileName = e.WorkflowFileName
    ' 2.3.0: update workflow name and description when loading a new file
    If tvwsteps.Nodes.Count > 0 Then
      Dim oStep As StepInfo
      oStep = FindFirstWorkflowStep()
      mCurrentWorkflow.Title = oStep.Name
      mCurrentWorkflow.Description = oStep.Description
    Else
      mCurrentWorkflow.Title = ""
      mCurrentWorkflow.Description.Description = ""
    End If
    ' Workflow menu items are enabled only when the tree has at least one top-level node.
    EnableWorkflowMenuItems(tvwsteps.Nodes.Count > 0)
    EnableToolbarButtons(tvwsteps.SelectedNode)
    EnableStepMenuItems(tvwsteps.SelectedNode)
    ' Steps are evaluated before EndLoadWorkflowFile is raised, so handlers see the evaluated
    ' state.
    DoEvaluateSteps()
    If mbLogEvents Then Log("T.A.: OnEndLoadWorkflowFile. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent EndLoadWorkflowFile(Me, e)
    End If
  End Sub
  Protected Sub OnEndLoadWorkflowXML(ByVal e As WorkflowXMLEventArgs)
    ' Same synchronization as the file load, but FileName and the MRU list are not touched, so the
    ' previous file name stays in place.
    If tvwsteps.Nodes.Count > 0 Then
      Dim oStep As StepInfo
      oStep = FindFirstWorkflowStep()
      mCurrentWorkflow.Title = oStep.Name
      mCurrentWorkflow.Description = oStep.Description
    Else
      mCurrentWorkflow.Title = ""
      mCurrentWorkflow.Description.Description = ""
    End If
    EnableWorkflowMenuItems(tvwsteps.Nodes.Count > 0)
    EnableToolbarButtons(tvwsteps.SelectedNode)
    EnableStepMenuItems(tvwsteps.SelectedNode)
    DoEvaluateSteps()
    If mbLogEvents Then Log("T.A.: OnEndLoadWorkflowXML. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent EndLoadWorkflowXML(Me, e)
    End If
  End Sub
  Protected Sub OnBeginWriteWorkflowToFile(ByVal e As WorkflowEventArgs)
    If mbLogEvents Then Log("T.A.: OnBeginWriteWorkflowToFile. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent BeginWriteWorkflowToFile(Me, e)
    End If
  End Sub
  Protected Sub OnEndWriteWorkflowToFile(ByVal e As WorkflowEventArgs)
    ' Keep up with the mru list
    If mCurrentWorkflow.FileName.Length > 0 AndAlso String.Compare(mCurrentWorkflow.FileName, e.WorkflowFileName, True) <> 0 Then
      AddToMRUList(mCurrentWorkflow.FileName)
    End If
    mCurrentWorkflow.FileName = e.WorkflowFileName
    If mbLogEvents Then Log("T.A.: OnEndWriteWorkflowToFile. SuppressEvents: " & SupressEvents)
    If Not Me.SupressEvents Then
      RaiseEvent EndWriteWorkflowToFile(Me, e)
    End If
  End Sub

#End Region

End Class
