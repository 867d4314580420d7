Imports System.Runtime.InteropServices

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO

Imports Esri.Apf.Windows
Imports Esri.Apf.Windows.Controls
Imports Esri.Apf.Common.Config
Imports Esri.Apf.Common.IO
Imports Esri.Apf.Common.CommonUtils
Imports Esri.Apf.Common.Logging
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo

Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl

    'At 10.0, msUserProfileName should be stored into the mxd. However, when the Form_Load is called (Initialize is executed),
    ' the mxd for the current document has not be moved to the previous mxd to inspect. We don't know the name to check until
    ' the mxd is loaded in the event ArcMap.Events.OpenDocument.

    Public Delegate Sub AfterResetNodeEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Delegate Sub AfterResetNodesEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub AfterStepSelectedEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Delegate Sub AfterValidateNodesEventHandler(ByVal sender As Object, ByVal e As ValidateWorkflowEventArgs)
    Public Delegate Sub BeforeStepSelectedEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Delegate Sub BeginLoadWorkflowFileEventHandler(ByVal sender As Object, ByVal e As WorkflowEventArgs)
    Public Delegate Sub BeginLoadWorkflowXMLEventHandler(ByVal sender As Object, ByVal e As WorkflowXMLEventArgs)
    Public Delegate Sub BeginWriteWorkflowToFileEventHandler(ByVal sender As Object, ByVal e As WorkflowEventArgs)
    Public Delegate Sub ChangeModeEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ChangeRestrictGUIOpenCloseModeEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ChangeToolbarVisibilityEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ClearStepsEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ClosedWorkflowEventHandler(ByVal sender As Object, ByVal e As WorkflowEventArgs)
    Public Delegate Sub ClosingWorkflowEventHandler(ByVal sender As Object, ByVal e As CancelWorkflowEventArgs)
    Public Delegate Sub DeleteStepEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Delegate Sub EndLoadWorkflowFileEventHandler(ByVal sender As Object, ByVal e As WorkflowEventArgs)
    Public Delegate Sub EndLoadWorkflowXMLEventHandler(ByVal sender As Object, ByVal e As WorkflowXMLEventArgs)
    Public Delegate Sub EndWriteWorkflowToFileEventHandler(ByVal sender As Object, ByVal e As WorkflowEventArgs)
    Public Delegate Sub InitTaskAssistantEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub NewStepEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Delegate Sub NewWorkflowEventHandler(ByVal sender As Object, ByVal e As WorkflowEventArgs)
    Public Delegate Sub PaletteItemClickedEventHandler(ByVal sender As Object, ByVal e As Esri.Apf.Windows.ArcGISToolStripMenuItemEventArgs)
    Public Delegate Sub RefreshConfigurationEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ShowStepHelpEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Delegate Sub StepLabelEditedEventHandler(ByVal sender As Object, ByVal e As StepLabelEditEventArgs)
    Public Delegate Sub StepUpdatedEventHandler(ByVal sender As Object, ByVal e As StepEventArgs)

    ''' <summary>
    ''' enumWorkDoNothing and enumWorkCmdMenuItemClicked2 have no Case in Timer1_Tick, so queuing
    ''' them only stops the timer.
    ''' </summary>
    Private Enum enumWorkForTimer
        enumWorkDoNothing = 0
        enumWorkMakeNewStep = 1
        enumWorkRenameStep = 2
        enumWorkMakeWorkflow = 3
        enumWorkCloseWorkflow = 4
        enumWorkCloseAllWorkflows = 5
        enumWorkMRUListClick = 6
        enumWorkOpenWorkflow = 7
        enumWorkSaveWorkflow = 8
        enumWorkDeleteStep = 9
        enumWorkCmdMenuItemClicked = 10
        enumWorkCmdMenuItemClicked2 = 11
        enumWorkShowCheckBoxes = 12
        enumWorkAutoCheckOnSelect = 13
        enumWorkAssociateWorkflow = 14
        enumStyleManager = 15
    End Enum

    Private Enum enumStyleImageType
        DefaultImage = 0
        OpenImage = 1
        SelectedImage = 2
    End Enum
    Private Enum enumStyleFileReadAction
        ProcessSeparately = 0
        OverwriteAll = 1
        AddNew = 2
    End Enum
    ' Add ability to ensure that Paste works correctly with Workflows or Steps with children
    Private Enum enumPasteSteps
        enumPasteWorkflow = 0
        enumPasteSingleStep = 1
        enumPasteStepAndChildren = 2
    End Enum
    ' Add ability to define the Task Assistant mode as Design or Execute
    Public Enum enumTAMode
        modeDesign = 0
        modeExecuteOnly = 1
        modeViewOnly = 2
    End Enum

#Region "Timer1_Tick"
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If LogEvents Then
            Log("T.A. Timer1_Tick")
        End If

        ' Stopping first makes the timer one-shot, so a modal dialog opened below cannot let
        ' another tick re-run the same queued work.
        Timer1.Stop()

        Select Case mWorkForTimer
            Case enumWorkForTimer.enumWorkMakeNewStep
                AddNewStepNode(False)

            Case enumWorkForTimer.enumWorkMakeWorkflow
                AddNewWorkflowNode()


            Case enumWorkForTimer.enumWorkRenameStep
                RenameStepNode(True)

            Case enumWorkForTimer.enumWorkCloseAllWorkflows
                CloseWorkflow(True)

            Case enumWorkForTimer.enumWorkCloseWorkflow
                BeginCloseWorkflow(False)

            Case enumWorkForTimer.enumWorkDeleteStep
                ' Uses the mouse point stored when the work was queued, not the current cursor. No
                ' node there gives Nothing.
                DoDeleteStep(tvwsteps.GetNodeAt(mptMouse))

            Case enumWorkForTimer.enumWorkMRUListClick

                Reset()
                OpenWorkflow(msWorkflowNameForTimer)

            Case enumWorkForTimer.enumWorkOpenWorkflow
                Reset()
                OpenWorkflow("")

            Case enumWorkForTimer.enumWorkSaveWorkflow
                SaveWorkflow(False, True)

            Case enumWorkForTimer.enumWorkCmdMenuItemClicked

                Try

                    tvwsteps.Focus()

                Catch ex As Exception
                End Try

                'This code, forces the tvwsteps control to completely repaint itself in order to fix the 9.3.1/9.4 CloseMenu "ghosted" images
                tvwsteps.Dock = System.Windows.Forms.DockStyle.None

                Dim szCur As System.Drawing.Size
                szCur = tvwsteps.Size
                Try
                    tvwsteps.Size = New System.Drawing.Size(szCur.Width - 1, szCur.Height - 1)
                    tvwsteps.Size = New System.Drawing.Size(szCur.Width, szCur.Height)
                Catch ex As Exception
                End Try

                tvwsteps.Dock = System.Windows.Forms.DockStyle.Fill

                OnPaletteItemClicked(mePaletteItemEventForTimer)


            Case enumWorkForTimer.enumWorkShowCheckBoxes
                ShowCheckBoxes = Not ShowCheckBoxes

                If ShowCheckBoxes Then
                    mnuShowCheckboxes.Text = My.Resources.sHideCheckboxes
                Else
                    mnuShowCheckboxes.Text = My.Resources.sShowCheckboxes
                End If

                'Refresh all nodes to add checkboxes.
                RefreshAllSteps()

            Case enumWorkForTimer.enumWorkAutoCheckOnSelect
                AutoCheckOnSelect = Not AutoCheckOnSelect
                mnuAutoCheck.Checked = AutoCheckOnSelect

            Case enumWorkForTimer.enumWorkAssociateWorkflow
                'Get available MXD File
                Dim frm As New frmAssociate(mpCurrentUserProfile, mCurrentWorkflow.FileName)
                frm.ShowDialog(ParentForm)
                frm.Dispose()

                ' The profile is written after the dialog closes, whatever the dialog result.
                WriteUserProfileParameters(mpCurrentUserProfile)

            Case enumWorkForTimer.enumStyleManager
                'Make sure that all session lists are empty to refresh
                StepConfiguration.Instance.StyleManager.ResetSessionStyleLists()

                Dim frm As New frmStyleManager(StepConfiguration.Instance.StyleManager)
                frm.ShowDialog(ParentForm)
                frm.Dispose()
                frm = Nothing
                'Update tvwSteps nodes' 
                StepConfiguration.Instance.StyleManager.UpdateAllStyleImageIndeces()

                'Make sure that all session lists are empty for next usage
                StepConfiguration.Instance.StyleManager.ResetSessionStyleLists()

                'Save the last Used Directory if the user selects something BUG000077460
                TaskAssistantControlGlobal.LastUsedStylePath = StyleManager.StepInfoStyleFolder
        End Select

    End Sub
#End Region

#Region "Validation"

#Region "Validate"

    Public Sub ValidateNodes()
        ' EXAMINE EVERY NODE IN WORKFLOW
        If Mode = enumTAMode.modeViewOnly Then
            Exit Sub
        End If
        ValidateNodes(True)

        ' While the validation form is open, nodes are drawn as owner-drawn text with no images
        ' and no context menu. ResetNodes restores the image list and menu; a validation that
        ' finds nothing, the image list.
        If frmValidationItems.Visible Then
            tvwsteps.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
            tvwsteps.ImageList = Nothing

            tvwsteps.Refresh()
        End If

        tvwsteps.ContextMenu = Nothing

    End Sub
    Private Sub ValidateNodes(ByVal bShowNoErrors As Boolean)

        ' EXAMINE EVERY NODE IN WORKFLOW

        Dim sWorkflowErrs As String = ""
        Dim colStepInfoErrs As New ArrayList

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            ' Without a host, validation assumes edit templates are in use and classic snapping is
            ' not.
            Dim bUsingClassicSnapping As Boolean = False
            Dim bAreEditTemplatesInUse As Boolean = True

            If Not mHost Is Nothing Then
                bUsingClassicSnapping = mHost.UsingClassicSnapping
                bAreEditTemplatesInUse = mHost.UsingEditTemplates
            End If

            ' Only top-level nodes are iterated here; ValidateNode recurses into children.
            For Each Node As System.Windows.Forms.TreeNode In tvwsteps.Nodes
                ValidateNode(Node, bAreEditTemplatesInUse, bUsingClassicSnapping, sWorkflowErrs, colStepInfoErrs)
            Next

        Catch ex As Exception
            ' A step that can't be validated is reported, and the workflow is not said to be valid.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Resources.sWorkflowValidationCaption)
            bShowNoErrors = False
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try


        ' Listeners see the errors before the validation form is loaded or shown.
        OnAfterValidateNodes(New ValidateWorkflowEventArgs(colStepInfoErrs))

        If frmValidationItems Is Nothing Then
            frmValidationItems = New frmValidate
        End If
        frmValidationItems.LoadValidationItems(colStepInfoErrs, Mode = enumTAMode.modeDesign)

        If frmValidationItems.ErrorCount > 0 Or frmValidationItems.WarningCount > 0 Then
            tvwsteps.BeginUpdate()
            ' Expanding everything makes nested failing steps visible. Begin/EndUpdate avoids a
            ' redraw per node.
            tvwsteps.ExpandAll()
            tvwsteps.EndUpdate()

            frmValidationItems.Show()
        ElseIf bShowNoErrors Then
            frmValidationItems.Hide()
            ' The tree gets back the image list that ValidateNodes cleared, as in ResetNodes.
            If tvwsteps.ImageList Is Nothing AndAlso Not mStyleManager Is Nothing Then tvwsteps.ImageList = mStyleManager.ImageList
            MsgBox(My.Resources.sWorkflowValidation, MsgBoxStyle.Information, My.Resources.sWorkflowValidationCaption)
        End If

    End Sub

    ''' <summary>
    ''' pNode.Tag must hold a StepInfo. Validate returns an empty string for a valid step, and its
    ''' result must not be Nothing because .Length is read. Each failure appends "Name" &amp;
    ''' vbNewLine &amp; "error" &amp; vbNewLine to sWorkflowErrs.
    ''' </summary>
    Private Sub ValidateNode(ByVal pNode As System.Windows.Forms.TreeNode, ByVal bUsingEditTemplates As Boolean, _
                             ByVal bUsingClassicSnapping As Boolean, _
                             ByRef sWorkflowErrs As String, ByVal colStepInfoErrs As ArrayList)
        Dim pStepInfo As StepInfo
        Dim pChildNode As System.Windows.Forms.TreeNode
        Dim sErr As String

        pStepInfo = pNode.Tag

        sErr = pStepInfo.Validate(bUsingEditTemplates, bUsingClassicSnapping)
        If Not sErr.Length = 0 Then
            colStepInfoErrs.Add(pStepInfo)
            sWorkflowErrs = sWorkflowErrs & pStepInfo.Name & vbNewLine & sErr & vbNewLine
        End If

        ' Pre-order traversal: a parent is validated before its children, so colStepInfoErrs lists
        ' errors in tree order.
        pChildNode = pNode.FirstNode
        If Not pChildNode Is Nothing Then
            ValidateNode(pChildNode, bUsingEditTemplates, bUsingClassicSnapping, sWorkflowErrs, colStepInfoErrs)
            pChildNode = pChildNode.NextNode()
            Do Until pChildNode Is Nothing
                ValidateNode(pChildNode, bUsingEditTemplates, bUsingClassicSnapping, sWorkflowErrs, colStepInfoErrs)
                pChildNode = pChildNode.NextNode()
            Loop
        End If
    End Sub
    Public Sub ResetNodes()
        Dim pNode As System.Windows.Forms.TreeNode

        ' EXAMINE EVERY NODE IN WORKFLOW
        For Each pNode In tvwsteps.Nodes
            ResetNode(pNode, False)
        Next

        If Not frmValidationItems Is Nothing Then
            frmValidationItems.Hide()
        End If

        OnAfterResetNodes(System.EventArgs.Empty)

        ' This restores the image list cleared by ValidateNodes, and only when a style manager
        ' exists to supply it.
        If tvwsteps.ImageList Is Nothing AndAlso Not mStyleManager Is Nothing Then
            tvwsteps.ImageList = mStyleManager.ImageList
        End If

        tvwsteps.Refresh()

        ' View-only mode never gets the context menu back.
        If tvwsteps.ContextMenu Is Nothing And Not Mode = enumTAMode.modeViewOnly Then
            tvwsteps.ContextMenu = ctxmenuWorkflow
        End If

        ResetPalette()
        DoEvaluateSteps()
        ' Cleared so the next hover over any node shows its tooltips again.
        mTooltipNode = Nothing

    End Sub
    ''' <summary>
    ''' With bStepOnly False, only state is cleared: no AfterResetNode events and no step-order
    ''' handling. With True, each step in the subtree raises its own event and applies the order
    ''' rules.
    ''' </summary>
    Private Sub ResetNode(ByVal pNode As System.Windows.Forms.TreeNode, ByVal bStepOnly As Boolean)
        Dim pStepInfo As StepInfo
        Dim pChildNode As System.Windows.Forms.TreeNode
        Dim colSteps As ICollection
        Dim pTmpStepInfo As StepInfo

        pStepInfo = pNode.Tag
        pStepInfo.ResetValidationItems()
        pStepInfo.Status = StepInfo.enumStepStatus.enumNotExecuted
        pStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumUndefined
        pStepInfo.EvaluationMessage = ""
        pNode.Checked = False
        RefreshStep(pStepInfo)

        If bStepOnly Then
            OnAfterResetNode(New StepEventArgs(pStepInfo))
        End If

        pChildNode = pNode.FirstNode
        If Not pChildNode Is Nothing Then
            ResetNode(pChildNode, bStepOnly)
            pChildNode = pChildNode.NextNode()
            Do Until pChildNode Is Nothing
                ResetNode(pChildNode, bStepOnly)
                pChildNode = pChildNode.NextNode()
            Loop
        End If

        ' CONSIDER THE FOLLOWING STEPS IN THE WORKFLOW FOR STEP EVALUATION
        If bStepOnly And EnforceStepOrder Then
            colSteps = GetFollowingSteps(pStepInfo)
            For Each pTmpStepInfo In colSteps
                pTmpStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumIgnore
                pTmpStepInfo.Status = StepInfo.enumStepStatus.enumNotExecuted
                RefreshStep(pTmpStepInfo)
            Next
            ' The reset step becomes the one to evaluate, after every step following it was set to
            ' Ignore.
            pStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumEvaluate
            RefreshStep(pStepInfo)
        End If
    End Sub

#End Region


    Private Sub frmValidationItems_AfterValidationItemSelected(ByVal sender As Object, ByVal e As StepEventArgs) Handles frmValidationItems.AfterValidationItemSelected
        Dim pStepInfo As StepInfo = e.StepInfo
        If Not pStepInfo Is Nothing Then
            SelectedStep = pStepInfo
        End If
    End Sub

    Private Sub frmValidationItems_ResetWorkflows() Handles frmValidationItems.ResetWorkflows
        ResetNodes()
    End Sub

    Private Sub frmValidationItems_ValidateWorkflows() Handles frmValidationItems.ValidateWorkflows
        ValidateNodes()
    End Sub

    Private Sub frmValidationItems_RefreshConfiguration() Handles frmValidationItems.RefreshConfiguration
        ' This prevents the frmValidationsItems Form from jumping in front of the ArcMap Form and becoming disabled. 
        ' In 10.1, the Formcontainer class for ArcMap forms is overriding the WndProc. and the form will jump in front of ArcMap.
        ' this occurs whenever the TopMost property of frmValidationItem is true if the form is visible. 
        ' However, if the form is not visible first, it will remain behind the Visible Arcmap form.
        frmValidationItems.TopMost = False

        'refresh configurations on the UI thread
        RaiseEvent RefreshConfiguration(Me, Nothing)
    End Sub

    ''' <summary>
    ''' TopMost comes back only while validating, after the configuration refresh has finished.
    ''' </summary>
    Public Sub RefreshConfigurationFinished()
        'Don't put the Form on TOP until the configuration has been updated...
        If ValidatingSteps Then
            frmValidationItems.TopMost = True
        End If
    End Sub

#Region "EvaluateSteps"

    ''' <summary>
    ''' Under enforced order only the first entry of Steps gets Evaluate and every other entry gets
    ''' Ignore. On an empty collection the loop body never runs, so pSteps(0) is never read.
    ''' </summary>
    Private Sub DoEvaluateSteps()
        If Not EnforceStepOrder Then
            Return
        End If
        Dim pSteps As ICollection = Steps

        For Each pStep As StepInfo In pSteps
            ' Compared by reference, so the same StepInfo object must appear first in Steps.
            If pStep Is pSteps(0) Then
                pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvaluate
            Else
                pStep.Evaluation = StepInfo.enumStepEvaluation.enumIgnore
            End If
            RefreshStep(pStep)
        Next
    End Sub

#End Region

#End Region

#Region "WorkflowInfo"

    Public Sub WorkflowProperties()
        Dim pFrm As New WorkflowProperties

        ' A new form and handler are created on each call.
        AddHandler pFrm.WorkflowPropertiesModified, AddressOf WorkflowPropertiesModified

        pFrm.ShowWorkflowProperties(mCurrentWorkflow, mMode = enumTAMode.modeExecuteOnly)

    End Sub
    ''' <summary>
    ''' Marks the workflow dirty; only Author is copied from the edited properties.
    ''' </summary>
    Private Sub WorkflowPropertiesModified(ByVal sender As Object, ByVal e As WorkflowInfoEventArgs)
        mbIsDirty = True
        mCurrentWorkflow.Author = e.WorkflowInfo.Author
    End Sub
#End Region

#Region "UserProfile Setup"

    ''' <summary>
    ''' Loads workflow files based on mxd names in the arcmap User Profile
    ''' </summary>
    ''' <param name="sMXDNameToCheck">Full pathname to the mxd file to check.</param>
    ''' <param name="bPrompt">Prompt for missing workflow files.</param>
    ''' <returns>True if a workflow for the mxd was found in the User Profile.</returns>
    ''' <remarks></remarks>
    Private Function LoadUserProfileWorkflows(ByVal sMXDNameToCheck As String, ByVal bPrompt As Boolean) As Boolean
        'Look for workflow files associated with the current map document and load the workflows.

        Dim sWorkflowFiles As String
        Dim bLoadSuccess As Boolean
        Dim pUserParams As ConfigParameters = mpCurrentUserProfile.UserParams 'from Task Assistant Profile
        Dim sMXDFileName As String

        sMXDFileName = sMXDNameToCheck
        sMXDFileName = Path.GetFileNameWithoutExtension(sMXDFileName)
        sMXDFileName = sMXDFileName & ".mxd"

        'Added usage of the custom Task Assistant User Profile 
        bLoadSuccess = False
        If pUserParams.HasParameter(sMXDFileName) Then
            'The current document name may be different than the retrieved name. 
            'On OpenDocument event, the document is not updated yet. 
            bLoadSuccess = LoadWorkflowFiles(pUserParams.ReadString(sMXDFileName), _
                                             sMXDNameToCheck, bPrompt)

        End If


        Return bLoadSuccess
    End Function

    ''' <summary>
    ''' Serializes the User Profile parameters using the XMLPersist object.
    ''' </summary>
    ''' <param name="pUserProfile">Reference to the UserProfile object to serialize</param>
    ''' <remarks></remarks>
    Public Sub WriteUserProfileParameters(ByVal pUserProfile As UserProfileParameters)
        Try
            pUserProfile.WriteParams()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, _
                   My.Resources.sUserProfileSettingsCaption)
        End Try
    End Sub

#End Region

#Region "Tooltips and MouseEvents"
    ''' <summary>
    ''' Hides the tooltips if visible, or if mouse is not over the TaskAssistant and the force flag was passed in.
    ''' </summary>
    ''' <param name="bForce">True to hide tooltips even when the mouse is still over the TaskAssistant.</param>
    ''' <remarks></remarks>
    Public Sub HideTooltips(ByVal bForce As Boolean)
        If Not frmStatusTooltip Is Nothing Then
            frmStatusTooltip.Hide()
        End If

        If Not frmDescTooltip Is Nothing Then
            Dim bHideTooltip As Boolean = False

            'When the cursor leaves the window and an mxd is opening, the cursor is moved first over the map window then back to Ta.
            ' The codes are hiding the toolTip when the cursor leaves the window and re-moves to the same node.
            ' The flag should show the toolTip if the cursor leaves the window and remove to same position. 
            ' That should cancel the code that checks if the cursor is the same position.
            If Not mbRunningInArcmap Then
                bHideTooltip = True
            Else
                If (bForce Or mptMouseLoc.X <= 0 Or mptMouseLoc.Y <= 0 _
                        Or mptMouseLoc.X + 25 >= tvwsteps.Width _
                        Or mptMouseLoc.Y + 10 >= tvwsteps.Height) Then
                    bHideTooltip = True
                End If
            End If

            If bHideTooltip Then
                frmDescTooltip.Hide()
            End If
        End If

        mTooltipNode = Nothing
    End Sub

    Private Sub TaskAssistant_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        HideTooltips(False)
    End Sub

    Private Sub tvwSteps_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwsteps.MouseLeave
        HideTooltips(False)
    End Sub

    ''' <summary>
    ''' Showing or hiding the panel forces both tooltips off regardless of mouse position.
    ''' </summary>
    Private Sub TaskAssistant_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        HideTooltips(True)
    End Sub

    Private Sub tvwsteps_NodeMouseHover(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.TreeNodeMouseHoverEventArgs) _
        Handles tvwsteps.NodeMouseHover
        Dim nTooltipLeft As Integer
        Dim nTooltipTop As Integer
        Dim pStepInfo As StepInfo
        Dim bShowDesc As Boolean
        Dim bShowStat As Boolean

        pStepInfo = e.Node.Tag
        bShowDesc = False
        bShowStat = False

        ' Both tooltips start enabled only when the hovered node differs from the last one. A
        ' repeat hover on the same node leaves both flags False, so the Else branches below hide
        ' anything visible.
        If mTooltipNode Is Nothing Then
            bShowDesc = True
            bShowStat = True
        ElseIf Not e.Node Is mTooltipNode Then
            bShowDesc = True
            bShowStat = True
        End If

        mTooltipNode = e.Node

        ' Description won't be populated globally any longer.  Populate it now for a particular StepInfo.
        RaiseEvent ShowStepHelp(Nothing, New StepEventArgs(pStepInfo))

        If Not mbShowDescTooltip Then
            bShowDesc = False
        ElseIf pStepInfo.Description.DescriptionTextLength = 0 Then
            bShowDesc = False
        End If

        If Not mbShowStepState Then
            bShowStat = False
        End If

        ' A step that can still run and has not been executed gets no status tooltip.
        If (pStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumEvaluate Or _
            pStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumUndefined) And _
           pStepInfo.Status = StepInfo.enumStepStatus.enumNotExecuted Then
            bShowStat = False
        End If

        ' A disabled-executed step shows its status only when LockSteps or EnforceStepOrder is on.
        If pStepInfo.Status = StepInfo.enumStepStatus.enumDisabledExecuted Then
            If Not LockSteps And Not EnforceStepOrder Then
                bShowStat = False
            End If
        Else
            ' Otherwise, enforced order shows status only for ignored steps, and evaluation shows
            ' it only for invalid steps.
            If EnforceStepOrder AndAlso pStepInfo.Evaluation <> StepInfo.enumStepEvaluation.enumIgnore Then
                bShowStat = False
            End If
            If EvaluateSteps AndAlso pStepInfo.Evaluation <> StepInfo.enumStepEvaluation.enumInvalid Then
                bShowStat = False
            End If
        End If

        ' No tooltips at all while validation is in progress.
        If ValidatingSteps Then
            bShowStat = False
            bShowDesc = False
        End If

        'Initialize Tooltip Message
        If frmStatusTooltip Is Nothing Then
            'Add sizetomessage property for status forms
            frmStatusTooltip = New TimerForm()
            frmStatusTooltip.SizeToText = True
        End If

        If frmDescTooltip Is Nothing Then
            'Add sizetomessage property for description forms
            frmDescTooltip = New TooltipForm()
            frmDescTooltip.SizeHeightToText = True
        End If
        ' This is read after ShowStepHelp has been raised, so the event's handlers can populate
        ' the description.
        If pStepInfo.Description.DescriptionTextLength > 0 Then
            frmDescTooltip.RtfMessage = pStepInfo.Description.Description
        Else
            frmDescTooltip.RtfMessage = ""
        End If

        If bShowStat Then
            'Ensure that the Description is hidden
            If frmDescTooltip.Visible Then frmDescTooltip.Hide()

            ' The tooltip is placed 20 pixels right of the label's end, at its
            ' bottom. Node bounds are in tree-view coordinates but PointToScreen is called on this
            ' control, so the toolbar height is added. For example, right=120, bottom=40 and a
            ' 25-pixel toolbar give (140, 65).
            nTooltipLeft = e.Node.Bounds.Right + 20
            nTooltipTop = e.Node.Bounds.Bottom
            If tbarTaskAssistant.Visible Then
                nTooltipTop += tbarTaskAssistant.Bounds.Height
            End If
            Dim ptTooltip As System.Drawing.Point
            ptTooltip = PointToScreen(New System.Drawing.Point(nTooltipLeft, nTooltipTop))

            'Set up Status Tooltip
            If Not frmStatusTooltip.Visible Then
                frmStatusTooltip.InitialLocation = ptTooltip
                frmStatusTooltip.Location = ptTooltip
                frmStatusTooltip.Show(tvwsteps)
            Else
                frmStatusTooltip.Location = ptTooltip
                frmStatusTooltip.Show(tvwsteps)
            End If

            If pStepInfo.Status = StepInfo.enumStepStatus.enumDisabledExecuted Then
                frmStatusTooltip.Message = My.Resources.sStepDisabledExecuted & vbNewLine & vbNewLine & _
                    My.Resources.sStepDisabledReset
            ElseIf pStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumInvalid Then
                frmStatusTooltip.Message = My.Resources.sStepDisabledNotExecuted & vbNewLine & vbNewLine & _
                    pStepInfo.EvaluationMessage
            ElseIf pStepInfo.Evaluation = StepInfo.enumStepEvaluation.enumIgnore Then
                frmStatusTooltip.Message = My.Resources.sStepDisabledNotExecuted & vbNewLine & vbNewLine & _
                    My.Resources.sStepDisabledEnforceOrder
            End If

            frmStatusTooltip.BringToFront()
        Else
            If frmStatusTooltip.Visible Then
                frmStatusTooltip.Hide()
            End If
        End If

        If bShowDesc Then
            Dim nDescLeft As Integer
            Dim nDescTop As Integer
            Dim ptDescTooltip As System.Drawing.Point
            Dim rgnPreviousBounds As System.Drawing.Region

            nDescLeft = e.Node.Bounds.Right + 20
            nDescTop = e.Node.Bounds.Bottom
            If tbarTaskAssistant.Visible Then
                nDescTop += tbarTaskAssistant.Bounds.Height
            End If
            ptDescTooltip = PointToScreen(New System.Drawing.Point(nDescLeft, nDescTop))

            ' The old region is captured before moving, so the area the description covered is
            ' repainted.
            rgnPreviousBounds = frmDescTooltip.Region
            ' While the status tooltip is visible, the description is only positioned.
            ' frmStatusTooltip_VisibleChanged shows it once the status tooltip hides.
            If frmStatusTooltip.Visible Then
                frmDescTooltip.InitialLocation = ptDescTooltip
                frmDescTooltip.Location = ptDescTooltip
            Else
                If Not frmDescTooltip.Visible Then
                    frmDescTooltip.InitialLocation = ptDescTooltip
                    frmDescTooltip.Location = ptDescTooltip
                    frmDescTooltip.Show(tvwsteps)
                Else
                    frmDescTooltip.Location = ptDescTooltip
                End If

                frmDescTooltip.BringToFront()
                frmDescTooltip.Focus()
                tvwsteps.Invalidate(rgnPreviousBounds)
            End If


        Else
            If frmDescTooltip.Visible Then
                frmDescTooltip.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The description takes over when the status tooltip hides, if descriptions are enabled and
    ''' there is text.
    ''' </summary>
    Private Sub frmStatusTooltip_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmStatusTooltip.VisibleChanged
        If Not frmStatusTooltip.Visible And mbShowDescTooltip Then
            If Not frmDescTooltip.Visible And frmDescTooltip.Message.Length > 0 Then
                frmDescTooltip.Show(tvwsteps)
                frmDescTooltip.BringToFront()
                frmDescTooltip.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A replacement form is created at once, so the field never refers to a disposed form.
    ''' Assigning the WithEvents field re-hooks these handlers.
    ''' </summary>
    Private Sub frmDescTooltip_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmDescTooltip.Disposed
        frmDescTooltip = New TooltipForm()
        'Add the following to have the description form resize to the Description Text
        'rather than staying the same size each time.
        frmDescTooltip.SizeHeightToText = True
        mTooltipNode = Nothing
    End Sub


    ''' <summary>
    ''' Keeps the description in front while it is visible, even after focus moves away.
    ''' </summary>
    Private Sub frmDescTooltip_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmDescTooltip.LostFocus
        If frmDescTooltip.Visible Then
            frmDescTooltip.BringToFront()
            frmDescTooltip.Focus()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns an empty list for Nothing, or when neither EnforceStepOrder nor EvaluateSteps is on.
    ''' Otherwise it returns the step's FollowingSteps.
    ''' </summary>
    Public Function GetFollowingSteps(ByVal ipStepInfo As StepInfo) As ICollection
        If ipStepInfo Is Nothing Then
            Return New ArrayList
        End If

        If EnforceStepOrder Then
            Return ipStepInfo.FollowingSteps
        ElseIf EvaluateSteps Then
            Return ipStepInfo.FollowingSteps
        Else
            Return New ArrayList
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when the tree is empty. A read-only first step with linked steps is replaced
    ''' by its first linked step.
    ''' </summary>
    Private Function FindFirstWorkflowStep() As StepInfo
        Dim pNode As System.Windows.Forms.TreeNode
        Dim pStepInfo As StepInfo

        If tvwsteps.Nodes.Count > 0 Then
            pNode = tvwsteps.Nodes.Item(0)
            pStepInfo = pNode.Tag
            If pStepInfo.ReadOnly Then
                If pStepInfo.LinkedSteps.Count > 0 Then
                    pStepInfo = pStepInfo.LinkedSteps.Item(0)
                End If
            End If
            Return pStepInfo
        Else
            Return Nothing
        End If
    End Function

End Class

Public Class MyTreeView
    Inherits System.Windows.Forms.TreeView


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub AttachNodeMouseClickHandler()
        AddHandler NodeMouseClick, AddressOf MyTreeView_NodeMouseClick
    End Sub

    Private mbLastClickOnCheckBox As Boolean = False
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &H203 is WM_LBUTTONDBLCLK. The message never reaches the base TreeView, so its own
        ' double-click handling is suppressed. Instead, the selected node is toggled unless the
        ' last click landed on a checkbox.
        If m.Msg = &H203 Then
            m.Result = IntPtr.Zero
            If Me.SelectedNode IsNot Nothing And mbLastClickOnCheckBox = False Then
                Me.SelectedNode.Toggle()
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Private Sub MyTreeView_NodeMouseClick( _
     ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        ' A click at least 20 pixels left of the label counts as a checkbox click. For example,
        ' with the label's left edge at 60, a click at X=35 qualifies because 35 <= 40.
        mbLastClickOnCheckBox = e.X <= e.Node.Bounds.Left - 20
    End Sub
End Class
