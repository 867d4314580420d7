' Implements the tree view and command handling of the task assistant control. Nodes are
' owner-drawn from the StepInfo each carries in its Tag: a style image while steps are validating,
' then a validation or step-order marker, then the text, each shifting the drawing edge to the
' right. Toolbar and context-menu clicks are routed to workflow and step operations. The step move
' commands restructure the tree under BeginUpdate with mbIgnoreSelect raised, then mark the
' workflow dirty and call ResetNodes when EnforceStepOrder is on. When the control runs in ArcMap,
' most menu commands are only recorded in mWorkForTimer (and msWorkflowNameForTimer) and Timer1 is
' started instead of acting at once.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Windows
Imports Esri.Apf.Windows.Controls
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Common.IO
Imports Esri.Apf.Common.ConfigFile

Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl

#Region "Workflow and Step Tree Display"

#Region "Draw event and virtual method overrides"
    ''' <summary>
    ''' Owner-draw handler for each step node. It clears the node's bounds, draws optional icons
    ''' left to right while advancing iLeftNodeEdge, then draws the text in a rectangle that starts
    ''' after the last icon. Every node's Tag is expected to hold a StepInfo, because its style,
    ''' validation items and status drive what is drawn.
    ''' </summary>
    Private Sub tvwsteps_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) _
      Handles tvwsteps.DrawNode
        'This method was implemented to change the backcolor of the selected nodetext to the style
        'fontbackcolor when the control does not have focus (currently does not do this)
        If e.Node Is Nothing Then Return
        ' Nodes scrolled out of view or inside collapsed parents are not painted at all.
        If Not e.Node.IsVisible Then Return

        'if editing don't draw..can't somehow when LabelEdit is true, we still get a draw event
        If e.Node.TreeView.LabelEdit Then
            ' While LabelEdit is on, the selected node returns before any painting, including the
            ' background fill below, so nothing is drawn over it.
            If e.Node Is e.Node.TreeView.SelectedNode Then
                Return
            End If
        End If

        ' Clearing the full bounds first removes icons and highlight left over from an earlier
        ' paint of the same node.
        Using brBack As New SolidBrush(tvwsteps.BackColor)
            e.Graphics.FillRectangle(brBack, e.Bounds)
        End Using

        Dim rectBox As Rectangle
        Dim forecolor As Color
        Dim nodefont As Font
        Dim sControlText As String
        Dim tvi As StepInfo
        Dim iLeftNodeEdge As Integer
        Dim bIsValidating As Boolean
        Dim iImageIndex As Integer
        Dim imStyle As Image
        Dim iValidationImageIndex As Integer
        Dim bDrawError As Boolean


        ' The node's StepInfo supplies the style, validation and status used by every drawing step
        ' below.
        tvi = CType(e.Node.Tag, StepInfo)
        iLeftNodeEdge = e.Node.Bounds.Left
        ' Read once so the image and the colour decisions below use the same validating state.
        bIsValidating = ValidatingSteps

        ' The style image is only drawn here while validating. Selected state takes priority over
        ' expanded, and the default image is the fallback when the chosen lookup returns a
        ' negative index. The third argument to GetStyleImage is always False inside this block.
        If bIsValidating Then
            'Draw step style image
            iImageIndex = -1
            If (e.State And TreeNodeStates.Selected) <> 0 Then
                iImageIndex = GetStyleImage(tvi, enumStyleImageType.SelectedImage, Not bIsValidating)
            ElseIf (e.Node.IsExpanded) Then
                iImageIndex = GetStyleImage(tvi, enumStyleImageType.OpenImage, Not bIsValidating)
            End If

            If iImageIndex < 0 Then
                iImageIndex = GetStyleImage(tvi, enumStyleImageType.DefaultImage, Not bIsValidating)
            End If
            If iImageIndex >= 0 Then
                imStyle = mStyleManager.ImageList.Images(iImageIndex)
                e.Graphics.DrawImageUnscaled(imStyle, iLeftNodeEdge, e.Node.Bounds.Top, 16, 16)
                ' Moves the text start past the image plus a 2 pixel gap; with 16 pixel images the
                ' edge moves 18 pixels.
                iLeftNodeEdge = iLeftNodeEdge + mStyleManager.ImageList.ImageSize.Width + 2
            End If
        End If

        'Draw Validation icon
        If tvi.ValidationItems.Count > 0 Then
            ' Image 0 marks errors and image 1 marks items with no errors. Outside design mode
            ' only errors get a marker. For example, a step whose items have ErrorCount 0 shows
            ' image 1 in design mode and no marker at runtime.
            iValidationImageIndex = 0
            bDrawError = True
            If tvi.ValidationItems.ErrorCount() = 0 Then
                iValidationImageIndex = 1
                If Me.Mode <> enumTAMode.modeDesign Then
                    bDrawError = False
                End If
            End If
            If bDrawError Then
                e.Graphics.DrawImageUnscaled(ImageListValidate.Images(iValidationImageIndex), iLeftNodeEdge, e.Node.Bounds.Top, 4, 16)
                ' A 4 pixel marker plus a 2 pixel gap moves the edge 6 pixels.
                iLeftNodeEdge = iLeftNodeEdge + 6
            End If
        Else
            ' This marker is drawn only when there are no validation items, EnforceStepOrder is
            ' on, and the step is not executed and still to be evaluated.
            If (EnforceStepOrder AndAlso _
                (tvi.Status = StepInfo.enumStepStatus.enumNotExecuted And _
                tvi.Evaluation = StepInfo.enumStepEvaluation.enumEvaluate)) Then
                ' Same 4 pixel marker width and 6 pixel advance as the validation marker above.
                e.Graphics.DrawImageUnscaled(ImageListWorkflow.Images(0), iLeftNodeEdge, e.Node.Bounds.Top, 4, 16)
                iLeftNodeEdge = iLeftNodeEdge + 6
            End If
        End If

        ' The width stays the node's own width, so the text box extends past the node's bounds by
        ' however far the icons pushed the left edge.
        rectBox = New Rectangle(iLeftNodeEdge, e.Node.Bounds.Top, e.Node.Bounds.Width, e.Node.Bounds.Height)

        ' Colour rules: a node without its own font uses the tree font, and the tree fore colour
        ' while validating. A node with its own font takes its style's FontColor while validating,
        ' if it has a style. Otherwise the node's own ForeColor is kept.
        forecolor = e.Node.ForeColor
        nodefont = e.Node.NodeFont
        If nodefont Is Nothing Then
            nodefont = CType(sender, TreeView).Font
            If bIsValidating Then forecolor = CType(sender, TreeView).ForeColor
        Else
            If bIsValidating Then
                Dim styleinfo As StepInfoStyle
                styleinfo = tvi.NodeStyle
                If Not styleinfo Is Nothing Then
                    forecolor = styleinfo.FontColor
                End If
            End If
        End If

        ' A colour with zero alpha, such as an unset colour, would draw invisible text, so the
        ' tree fore colour is used instead.
        If forecolor.A = 0 Then forecolor = CType(sender, TreeView).ForeColor

        sControlText = e.Node.Text

        If ((e.State And TreeNodeStates.Selected) <> 0) Then
            Dim iSelectRectangleWidth As Integer

            'Ensure correct brush is selected because tree selectedbackcolor does not always seem to work?
            If sControlText.Length > 40 Then
                ' Long texts get an 8 pixel wider highlight. For example, a 41-character label on
                ' a 120 pixel node is highlighted 128 pixels wide.
                iSelectRectangleWidth = rectBox.Width + 8
            Else
                iSelectRectangleWidth = rectBox.Width
            End If
            e.Graphics.FillRectangle(SystemBrushes.Highlight, New Rectangle(rectBox.Left, rectBox.Top, iSelectRectangleWidth, rectBox.Height))
            ' Selected text is always white on the system highlight brush, whatever colour was
            ' worked out above.
            e.Graphics.DrawString(sControlText, nodefont, Brushes.White, rectBox.Left, rectBox.Top)
        Else
            ' Unselected nodes get a white text background rather than the tree BackColor used for
            ' the initial clear.
            e.Graphics.FillRectangle(Brushes.White, rectBox)
            Using fgBrush As New SolidBrush(forecolor)
                e.Graphics.DrawString(sControlText, nodefont, fgBrush, rectBox.Left, rectBox.Top)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Cancels check changes made by mouse or keyboard unless ShowAutoCheckOnSelectMenu is set.
    ''' Checks set from code arrive with another action value and pass through.
    ''' </summary>
    Private Sub tvwsteps_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwsteps.BeforeCheck
        If Not ShowAutoCheckOnSelectMenu Then   'Do not allow checking by mouse or keyboard
            If (e.Action = TreeViewAction.ByMouse) Or (e.Action = TreeViewAction.ByKeyboard) Then
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Backs up BeforeCheck by unchecking the selected node after a user check. Setting Checked
    ''' from code raises the check events again with a non-user action, so this branch does not run
    ''' a second time.
    ''' </summary>
    Private Sub tvwsteps_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwsteps.AfterCheck
        If Not ShowAutoCheckOnSelectMenu Then  'Do not allow checking by mouse or keyboard
            If (e.Action = TreeViewAction.ByMouse) Or (e.Action = TreeViewAction.ByKeyboard) Then
                If Me.tvwsteps.SelectedNode IsNot Nothing Then
                    Me.tvwsteps.SelectedNode.Checked = False
                End If
            End If
        End If

    End Sub
#End Region

#End Region

#Region "Event procedures"
#Region "Toolbar Controls"
    ''' <summary>
    ''' Routes toolbar clicks by comparing the clicked item with each toolbar button. The Open
    ''' button reuses the context-menu handler through PerformClick.
    ''' </summary>
    Private Sub tbarTaskAssistant_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tbarTaskAssistant.ItemClicked
        'Creates a new workflow file
        If e.ClickedItem Is tbtnNew Then
            AddNewWorkflowNode()

            'Displays dialog allowing user to select existing workflow file to be loaded into the control
        ElseIf e.ClickedItem Is tbtnOpen Then
            ' Raising the menu item's click sends Open through the same path as the context menu,
            ' including Reset and the ArcMap checks there.
            mnuOpenWorkflow.PerformClick()
            'Prints the workflow summary
        ElseIf e.ClickedItem Is tbtnPrint Then
            PrintWorkflowSummary()
            'Creates a new step for the workflow
        ElseIf e.ClickedItem Is tbtnNewStep Then
            ' The True argument distinguishes this toolbar call from the context menu, which calls
            ' AddNewStepNode(False).
            AddNewStepNode(True) 'TWEN 76
        ElseIf e.ClickedItem Is tbtnSave Then
            'Saves the workflow file
            SaveWorkflow(False, True)
        ElseIf e.ClickedItem Is tbtnCopyStep Then
            CopyWorkflow(False, True)
        ElseIf e.ClickedItem Is tbtnPasteStep Then
            PasteWorkflow(False, TaskAssistant.enumPasteSteps.enumPasteSingleStep, True)
        ElseIf e.ClickedItem Is tbtnMoveStepLeft Then
            ' Move left promotes the selected step one level, placing it directly after its former
            ' parent. Top-level steps cannot be promoted.
            If Me.tvwsteps.SelectedNode Is Nothing Then Return
            If Me.tvwsteps.SelectedNode.Parent Is Nothing Then
                MsgBox(My.Resources.sNodeMoveLeftError, MsgBoxStyle.Exclamation, tbtnMoveStepLeft.ToolTipText)
                Return
            End If
            ' Cleared before the tree is rearranged, as is done for every move command.
            ClearCutNode()  'See prolog comments
            Dim iIndex As Integer
            Dim tvi As StepInfo
            Dim tvi_parent As StepInfo
            Dim nodeMove As TreeNode = Me.tvwsteps.SelectedNode 'Capture the selected node
            Dim nodeOldParent As TreeNode = nodeMove.Parent
            ' The position is read before removal so RemoveAt takes out exactly this node.
            iIndex = nodeMove.Parent.Nodes.IndexOf(nodeMove)
            tvi = CType(nodeMove.Tag, StepInfo)
            tvi_parent = CType(nodeOldParent.Tag, StepInfo)

            ' A child of a top-level step becomes top-level itself. The user must confirm, and its
            ' ArcGIS properties are cleared; answering No leaves the tree untouched.
            If nodeOldParent.Parent Is Nothing Then
                If MsgBox(My.Resources.sNodeMoveLeftError2, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, tbtnMoveStepLeft.ToolTipText) = MsgBoxResult.No Then Return
                tvi.ClearArcGISProperties()
            End If
            Me.tvwsteps.BeginUpdate()
            Try
                ' Suppresses selection handling while the node is detached and reinserted.
                Me.mbIgnoreSelect = True
                'Delete the node 
                nodeOldParent.Nodes.RemoveAt(iIndex)
                'Reinsert the node one level up. and place it to the right of the node it was the child of
                If nodeOldParent.Parent Is Nothing Then
                    ' The parent's Index is unaffected by removing its child. For example, with
                    ' the parent at root index 2 the node is inserted at root index 3.
                    tvwsteps.Nodes.Insert(nodeOldParent.Index + 1, nodeMove)
                    ' Its depth changed, so an unstyled node gets default images that reflect the
                    ' new level.
                    If tvi.NodeStyle Is Nothing Then
                        If nodeMove.IsExpanded Then
                            nodeMove.ImageIndex = GetDefaultStyleImage(tvi, enumStyleImageType.OpenImage, ShowStepState)
                        Else
                            nodeMove.ImageIndex = GetDefaultStyleImage(tvi, enumStyleImageType.DefaultImage, ShowStepState)
                        End If
                        nodeMove.SelectedImageIndex = GetDefaultStyleImage(tvi, enumStyleImageType.SelectedImage, ShowStepState)
                    End If
                Else

                    nodeOldParent.Parent.Nodes.Insert(nodeOldParent.Index + 1, nodeMove)
                End If

                ' A nested former parent with no children left, and no style of its own, has its
                ' default images recomputed now that it is a leaf.
                If nodeOldParent.Nodes.Count = 0 Then
                    If (nodeOldParent.Parent IsNot Nothing) AndAlso (tvi_parent.NodeStyle Is Nothing) Then
                        If nodeOldParent.IsExpanded Then
                            nodeOldParent.ImageIndex = GetDefaultStyleImage(tvi_parent, enumStyleImageType.OpenImage, ShowStepState)
                        Else
                            nodeOldParent.ImageIndex = GetDefaultStyleImage(tvi_parent, enumStyleImageType.DefaultImage, ShowStepState)
                        End If
                        nodeOldParent.SelectedImageIndex = GetDefaultStyleImage(tvi_parent, enumStyleImageType.SelectedImage, ShowStepState)
                    End If
                End If

                nodeMove.EnsureVisible()
                tvwsteps.SelectedNode = nodeMove

            Catch ex As Exception
                ' On failure the error is logged, the user is warned and the selection is cleared;
                ' the cleanup below still runs.
                LogException("Exception on tbtnMoveStepLeft:", ex)
                MsgBox(My.Resources.sNodeMoveError, MsgBoxStyle.Exclamation, tbtnMoveStepLeft.ToolTipText)
                tvwsteps.SelectedNode = Nothing
            End Try
            ' Runs after both success and the Catch, so the flag is always lowered and updating
            ' always resumed.
            mbIgnoreSelect = False
            Me.tvwsteps.EndUpdate()
            Me.tvwsteps.Invalidate(True)
            mbIsDirty = True
            ' Step order changed, so the step states are reset when order is enforced.
            If EnforceStepOrder Then ResetNodes()
        ElseIf e.ClickedItem Is tbtnMoveStepRight Then
            ' Move right demotes the selected step to be the last child of a neighbouring sibling
            ' that is not read-only, searching forward first and then backward.
            If Me.tvwsteps.SelectedNode Is Nothing Then Return
            Dim bFound As Boolean = False
            Dim tiNext As StepInfo = Nothing
            Dim tvTemp As TreeNode = Me.tvwsteps.SelectedNode
            ' Skips read-only siblings, walking forward until an editable one is found or the
            ' siblings run out.
            While (Not bFound) And (Not tvTemp.NextNode Is Nothing)
                tiNext = CType(tvTemp.NextNode.Tag, StepInfo)
                If tiNext.ReadOnly Then
                    tvTemp = tvTemp.NextNode
                Else
                    bFound = True
                End If
            End While
            ' When the loop ends without a match, tiNext still holds the last read-only sibling it
            ' looked at, so it is cleared here.
            If Not bFound Then tiNext = Nothing

            bFound = False
            Dim tiPrev As StepInfo = Nothing
            tvTemp = Me.tvwsteps.SelectedNode
            While (Not bFound) And (Not tvTemp.PrevNode Is Nothing)
                tiPrev = CType(tvTemp.PrevNode.Tag, StepInfo)
                If tiPrev.ReadOnly Then
                    tvTemp = tvTemp.PrevNode
                Else
                    bFound = True
                End If
            End While
            If Not bFound Then tiPrev = Nothing

            ' With no editable sibling on either side there is nowhere to demote to. Top-level and
            ' nested steps get different messages.
            If (tiNext Is Nothing) And (tiPrev Is Nothing) Then
                If Me.tvwsteps.SelectedNode.Parent Is Nothing Then
                    MsgBox(My.Resources.sNodeMoveRightError, MsgBoxStyle.Exclamation, tbtnMoveStepRight.ToolTipText)
                Else
                    MsgBox(My.Resources.sNodeMoveRightError2, MsgBoxStyle.Exclamation, tbtnMoveStepRight.ToolTipText)
                End If
                Return
            End If
            ClearCutNode() 'See prolog comments
            Dim newparent As TreeNode
            Dim nodeMove As TreeNode = Me.tvwsteps.SelectedNode
            ' The new parent is the non-read-only sibling found above, the previous one if it
            ' exists and otherwise the next one.
            If tiPrev IsNot Nothing Then newparent = tiPrev.TreeNode Else newparent = tiNext.TreeNode
            Me.tvwsteps.BeginUpdate()
            Try
                Me.mbIgnoreSelect = True
                If nodeMove.Parent IsNot Nothing Then
                    nodeMove.Parent.Nodes.Remove(nodeMove)
                Else
                    Me.tvwsteps.Nodes.Remove(nodeMove)
                End If
                ' Inserting at Count appends the node as the last child of its new parent.
                newparent.Nodes.Insert(newparent.Nodes.Count, nodeMove)
                Dim newparent_stepinfo As StepInfo = CType(newparent.Tag, StepInfo)
                ' A count of 1 means the new parent has just gained its first child. Its default
                ' images are recomputed if it is nested and unstyled.
                If newparent.Nodes.Count = 1 Then
                    If (newparent.Parent IsNot Nothing) AndAlso (newparent_stepinfo.NodeStyle Is Nothing) Then
                        If newparent.IsExpanded Then
                            newparent.ImageIndex = GetDefaultStyleImage(newparent_stepinfo, enumStyleImageType.OpenImage, ShowStepState)
                        Else
                            newparent.ImageIndex = GetDefaultStyleImage(newparent_stepinfo, enumStyleImageType.DefaultImage, ShowStepState)
                        End If
                        newparent.SelectedImageIndex = GetDefaultStyleImage(newparent_stepinfo, enumStyleImageType.SelectedImage, ShowStepState)
                    End If
                End If

                ' The moved node is one level deeper now, so unstyled nodes get default images for
                ' the new level.
                Dim nodeMove_Stepinfo As StepInfo = CType(nodeMove.Tag, StepInfo)
                If nodeMove_Stepinfo.NodeStyle Is Nothing Then
                    If nodeMove.IsExpanded Then
                        nodeMove.ImageIndex = GetDefaultStyleImage(nodeMove_Stepinfo, enumStyleImageType.OpenImage, ShowStepState)
                    Else
                        nodeMove.ImageIndex = GetDefaultStyleImage(nodeMove_Stepinfo, enumStyleImageType.DefaultImage, ShowStepState)
                    End If
                    nodeMove.SelectedImageIndex = GetDefaultStyleImage(nodeMove_Stepinfo, enumStyleImageType.SelectedImage, ShowStepState)
                End If

                nodeMove.EnsureVisible()
                tvwsteps.SelectedNode = nodeMove

                ' Moving the first top-level step under a sibling changes which step comes first.
                ' The workflow title and description are therefore resynced from the step
                ' FindFirstWorkflowStep returns.
                nodeMove_Stepinfo = FindFirstWorkflowStep()
                mCurrentWorkflow.Title = nodeMove_Stepinfo.Name
                mCurrentWorkflow.Description = nodeMove_Stepinfo.Description
            Catch ex As Exception
                LogException("Exception on tbtnMoveStepRight:", ex)
                MsgBox(My.Resources.sNodeMoveError, MsgBoxStyle.Exclamation, tbtnMoveStepRight.ToolTipText)
                tvwsteps.SelectedNode = Nothing
            End Try

            mbIgnoreSelect = False
            Me.tvwsteps.EndUpdate()
            Me.tvwsteps.Invalidate(True)
            mbIsDirty = True

            If EnforceStepOrder Then ResetNodes()
        ElseIf e.ClickedItem Is tbtnMoveStepUp Then
            ' Move up needs at least one editable sibling somewhere above, but the node itself
            ' moves only one place. For example, with siblings A (editable), B (read-only) and C
            ' selected, C ends up between A and B.
            If Me.tvwsteps.SelectedNode Is Nothing Then Return
            Dim bFound As Boolean
            Dim iIndex As Integer
            Dim tiPrev As StepInfo = Nothing
            bFound = False
            Dim tvTemp As TreeNode = Me.tvwsteps.SelectedNode
            While (Not bFound) And (Not tvTemp.PrevNode Is Nothing)
                tiPrev = CType(tvTemp.PrevNode.Tag, StepInfo)
                If tiPrev.ReadOnly Then
                    tvTemp = tvTemp.PrevNode
                Else
                    bFound = True
                End If
            End While
            If Not bFound Then tiPrev = Nothing

            If (tiPrev Is Nothing) Then
                MsgBox(My.Resources.sNodeMoveUpError, MsgBoxStyle.Exclamation, tbtnMoveStepUp.ToolTipText)
                Return
            End If

            ClearCutNode() 'See prolog comments
            Me.tvwsteps.BeginUpdate()

            tvTemp = Me.tvwsteps.SelectedNode
            Try
                Me.mbIgnoreSelect = True
                If tvTemp.Parent Is Nothing Then
                    iIndex = tvwsteps.Nodes.IndexOf(tvTemp)
                    tvwsteps.Nodes.RemoveAt(iIndex)
                    ' Removing and reinserting at iIndex - 1 swaps the node with the one above it.
                    tvwsteps.Nodes.Insert(iIndex - 1, tvTemp)
                    ' A node moved from index 1 becomes the first top-level step, so the workflow
                    ' takes its name and description.
                    If iIndex = 1 Then
                        Dim si As StepInfo = CType(tvTemp.Tag, StepInfo)
                        mCurrentWorkflow.Title = si.Name
                        mCurrentWorkflow.Description = si.Description
                    End If
                Else
                    Dim tvParent As TreeNode
                    tvParent = tvTemp.Parent
                    ' SelectedNode is tvTemp here, so this is the moving node's index among its
                    ' siblings.
                    iIndex = tvParent.Nodes.IndexOf(tvwsteps.SelectedNode)

                    tvParent.Nodes.RemoveAt(iIndex)

                    tvParent.Nodes.Insert(iIndex - 1, tvTemp)

                End If
                tvwsteps.SelectedNode = tvTemp
                tvTemp.EnsureVisible()
            Catch ex As Exception
                LogException("Exception on tbtnMoveStepUp:", ex)
                MsgBox(My.Resources.sNodeMoveError, MsgBoxStyle.Exclamation, tbtnMoveStepUp.ToolTipText)
                tvwsteps.SelectedNode = Nothing
            End Try

            mbIgnoreSelect = False
            Me.tvwsteps.EndUpdate()
            Me.tvwsteps.Invalidate(True)
            mbIsDirty = True

            If EnforceStepOrder Then ResetNodes()
        ElseIf e.ClickedItem Is tbtnMoveStepDown Then
            ' Move down mirrors move up. It needs an editable sibling somewhere below, then shifts
            ' the node one place.
            If Me.tvwsteps.SelectedNode Is Nothing Then Return
            Dim bFound As Boolean
            Dim tiNext As StepInfo = Nothing
            Dim iIndex As Integer
            Dim tvTemp As TreeNode = Me.tvwsteps.SelectedNode
            bFound = False
            While (Not bFound) And (Not tvTemp.NextNode Is Nothing)
                tiNext = CType(tvTemp.NextNode.Tag, StepInfo)
                If tiNext.ReadOnly Then
                    tvTemp = tvTemp.NextNode
                Else
                    bFound = True
                End If
            End While
            If Not bFound Then tiNext = Nothing

            If (tiNext Is Nothing) Then
                MsgBox(My.Resources.sNodeMoveDownError, MsgBoxStyle.Exclamation, tbtnMoveStepDown.ToolTipText)
                Return
            End If
            ClearCutNode() 'See prolog comments

            Me.tvwsteps.BeginUpdate()

            Dim nodeMove As TreeNode = Me.tvwsteps.SelectedNode
            Try
                Me.mbIgnoreSelect = True
                If nodeMove.Parent Is Nothing Then

                    iIndex = tvwsteps.Nodes.IndexOf(nodeMove)
                    tvwsteps.Nodes.RemoveAt(iIndex)
                    ' After removal the list is one shorter. For example, moving A from index 0 of
                    ' [A, B, C] gives [B, C] and then [B, A, C].
                    tvwsteps.Nodes.Insert(iIndex + 1, nodeMove)
                    ' When the first top-level step moves down, the step now at index 0 (formerly
                    ' second) supplies the workflow title and description.
                    If iIndex = 0 Then
                        'set workflow name to new step name
                        Dim si As StepInfo
                        Dim tvNew As TreeNode = tvwsteps.Nodes(0)
                        si = CType(tvNew.Tag, StepInfo)
                        mCurrentWorkflow.Title = si.Name
                        mCurrentWorkflow.Description = si.Description
                    End If
                Else
                    Dim tvParent As TreeNode
                    tvParent = nodeMove.Parent
                    iIndex = tvParent.Nodes.IndexOf(tvwsteps.SelectedNode)
                    tvParent.Nodes.RemoveAt(iIndex)
                    tvParent.Nodes.Insert(iIndex + 1, nodeMove)

                End If
                tvwsteps.SelectedNode = nodeMove
                nodeMove.EnsureVisible()
            Catch ex As Exception
                LogException("Exception on tbtnMoveStepDown:", ex)
                MsgBox(My.Resources.sNodeMoveError, MsgBoxStyle.Exclamation, tbtnMoveStepDown.ToolTipText)
                tvwsteps.SelectedNode = Nothing
            End Try

            mbIgnoreSelect = False
            Me.tvwsteps.EndUpdate()
            Me.tvwsteps.Invalidate(True)
            mbIsDirty = True
            If EnforceStepOrder Then ResetNodes()
        ElseIf e.ClickedItem Is tbtnPalette Then
            ' A click on the drop-down arrow only opens the list. A click on the button part
            ' replays the palette item whose index is stored in the button's Tag.
            If tbtnPalette.DropDownButtonPressed Then
                Return
            End If
            If tbtnPalette.DropDownItems.Count > 0 Then

                Dim iIndex As Integer
                Try
                    ' A Tag that cannot be converted falls back to index 0. A Tag of Nothing also
                    ' converts to 0.
                    iIndex = Convert.ToInt32(tbtnPalette.Tag)
                Catch ex As Exception
                    iIndex = 0
                End Try
                ' An index past the end of the list also falls back to the first item, e.g. a Tag
                ' of 5 with 3 items.
                If iIndex >= tbtnPalette.DropDown.Items.Count Then
                    iIndex = 0
                End If
                ' Clicking the stored item runs that item's own click handling.
                tbtnPalette.DropDown.Items(iIndex).PerformClick()
            End If
        End If

    End Sub
#End Region

#Region "ContextMenu Control"

    ''' <summary>
    ''' Single handler for every context-menu item, dispatched by comparing sender with each
    ''' MenuItem. Under ArcMap, many commands only store their work code and start Timer1, so the
    ''' action runs after this event returns instead of inside it.
    ''' </summary>
    Private Sub ContextMenuWorkflowItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles mnuNewWorkflow.Click, mnuOpenWorkflow.Click, mnuSaveAsWorkflow.Click, mnuSaveWorkflow.Click, _
    mnuCopyWorkflow.Click, mnuPasteWorkflow.Click, mnuRecentWorkflow.Click, mnuAboutTA.Click, mnuCloseWorkflow.Click, _
    mnuNewStep.Click, mnuCopyStep.Click, mnuPasteStep.Click, mnuPasteStepChildren.Click, mnuDeleteStep.Click, _
    mnuRenameStep.Click, mnuShowToolbar.Click, mnuCloseAllWorkflows.Click, mnuStyleManager.Click, _
    mnuShowCheckboxes.Click, mnuAutoCheck.Click, mnuAssociateWorkflow.Click, mnuResetWorkflow.Click, mnuResetStep.Click

        Dim context_item As MenuItem = CType(sender, MenuItem)
        If LogEvents Then
            Log("T.A. ContextMenuWorkflowItem_Click menuitem: '" + context_item.Text + "'")
        End If
        If context_item Is mnuNewWorkflow Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkMakeWorkflow
                Timer1.Start()
            Else
                AddNewWorkflowNode()
            End If
        ElseIf context_item Is mnuOpenWorkflow Then
            ' The control is reset before the new workflow is opened.
            Reset()
            OpenWorkflow("")
        ElseIf context_item Is mnuSaveAsWorkflow Then
            ' Save As passes True where plain Save passes False, and it is not deferred under
            ' ArcMap.
            SaveWorkflow(True, True)
        ElseIf context_item Is mnuSaveWorkflow Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkSaveWorkflow
                Timer1.Start()
            Else
                SaveWorkflow(False, True)
            End If
        ElseIf context_item Is mnuCopyWorkflow Then
            CopyWorkflow(True) 'TWEN 339
        ElseIf context_item Is mnuPasteWorkflow Then
            PasteWorkflow(False, TaskAssistant.enumPasteSteps.enumPasteWorkflow, False)
        ElseIf context_item Is mnuRecentWorkflow Then
            'See mruWorkflows_MRUMenuItemClicked
        ElseIf context_item Is mnuAssociateWorkflow Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkAssociateWorkflow
                Timer1.Start()
            Else
                ' The association dialog gets the current profile and workflow file. The profile
                ' is written once the dialog closes, whatever the user chose.
                Dim frmAssoc As New frmAssociate(Me.mpCurrentUserProfile, mCurrentWorkflow.FileName)
                frmAssoc.ShowDialog(ParentForm)
                frmAssoc.Dispose()
                WriteUserProfileParameters(mpCurrentUserProfile)
            End If
        ElseIf context_item Is mnuStyleManager Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumStyleManager
                Timer1.Start()
            Else
                ' Session style lists are reset both before and after the dialog. Style image
                ' indices are refreshed after it closes, and the style folder is remembered as the
                ' last used path.
                StepConfiguration.Instance.StyleManager.ResetSessionStyleLists()
                Dim frmSM As New frmStyleManager(StepConfiguration.Instance.StyleManager)
                frmSM.ShowDialog(ParentForm)
                frmSM.Dispose()
                frmSM = Nothing
                StepConfiguration.Instance.StyleManager.UpdateAllStyleImageIndeces()
                StepConfiguration.Instance.StyleManager.ResetSessionStyleLists()
                TaskAssistantControlGlobal.LastUsedStylePath = StyleManager.StepInfoStyleFolder
            End If
        ElseIf context_item Is mnuCloseAllWorkflows Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkCloseAllWorkflows
                Timer1.Start()
            Else
                CloseWorkflow(True)
            End If
        ElseIf context_item Is mnuAboutTA Then
            ' The About text is built from resource strings plus the version and build number read
            ' through TAMRegistryHelper.
            Dim frmAbout As New BaseAboutDialog(Reflection.Assembly.GetExecutingAssembly())
            Dim taHelper As New TAMRegistryHelper
            Dim sVersion As String = taHelper.GetMajorMinorProductVersion
            Dim sBuild As String = taHelper.GetBuildNumber

            taHelper = Nothing

            frmAbout.AboutTitle = String.Format(My.Resources.sTaskAssistantVersion, sVersion)
            frmAbout.AboutApplicationName = My.Resources.sAboutTAM1 + "       " + String.Format(My.Resources.sAboutBuild, sBuild)
            frmAbout.AboutText = vbCrLf + My.Resources.sAboutTAM2 + vbCrLf + vbCrLf + _
            My.Resources.sAboutTAM3 & vbCrLf
            frmAbout.StartPosition = FormStartPosition.CenterParent
            Dim bm As Bitmap = GetBitmap("AboutTaskAssistant32.png")
            Dim ptransparentcolor As Color
            ' The colour of pixel (1,1) is taken as the background and made transparent for the
            ' header image.
            ptransparentcolor = bm.GetPixel(1, 1)
            bm.MakeTransparent(ptransparentcolor)
            frmAbout.AboutHeaderImage = bm
            frmAbout.ShowDialog(ParentForm)
            frmAbout.Dispose()
            ' The bitmap is disposed only after the dialog has closed, because the dialog shows it
            ' while open.
            bm.Dispose()

        ElseIf context_item Is mnuCloseWorkflow Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkCloseWorkflow
                Timer1.Start()
            Else
                BeginCloseWorkflow(False)
            End If
        ElseIf context_item Is mnuShowToolbar Then
            ' Flips the toolbar visibility through the ShowToolbar property, starting from the
            ' stored flag.
            ShowToolbar = Not (mbShowToolbar)
        ElseIf context_item Is mnuNewStep Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkMakeNewStep
                Timer1.Start()
            Else
                AddNewStepNode(False)
            End If
        ElseIf context_item Is mnuDeleteStep Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkDeleteStep
                Timer1.Start()
            Else
                ' Delete acts on the node under the last recorded mouse position, mptMouse, not on
                ' the selected node.
                DoDeleteStep(Me.tvwsteps.GetNodeAt(Me.mptMouse))
            End If
        ElseIf context_item Is mnuRenameStep Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkRenameStep
                Timer1.Start()
            Else
                RenameStepNode(True)
            End If
        ElseIf context_item Is mnuCopyStep Then
            CopyWorkflow(False) 'TWEN 339
        ElseIf context_item Is mnuPasteStep Then
            PasteWorkflow(False, TaskAssistant.enumPasteSteps.enumPasteSingleStep, False)
        ElseIf context_item Is mnuPasteStepChildren Then
            PasteWorkflow(False, TaskAssistant.enumPasteSteps.enumPasteStepAndChildren, False)
        ElseIf context_item Is mnuShowCheckboxes Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkShowCheckBoxes
                Timer1.Start()
            Else
                ' The menu text is swapped so it offers the opposite action, then every step is
                ' refreshed to show or hide its check box.
                ShowCheckBoxes = Not ShowCheckBoxes 'Toggle the flag
                If ShowCheckBoxes Then
                    context_item.Text = My.Resources.sHideCheckboxes
                Else
                    context_item.Text = My.Resources.sShowCheckboxes
                End If

                RefreshAllSteps()
            End If
        ElseIf context_item Is mnuResetWorkflow Then
            ResetNodes()
        ElseIf context_item Is mnuResetStep Then
            If Me.tvwsteps.SelectedNode IsNot Nothing Then
                ' The guard checks for a selected node, but the reset is applied to the node under
                ' mptMouse.
                ResetNode(Me.tvwsteps.GetNodeAt(Me.mptMouse), True)
            End If
        ElseIf context_item Is mnuAutoCheck Then
            If mbRunningInArcmap Then
                Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkAutoCheckOnSelect
                Timer1.Start()
            Else
                AutoCheckOnSelect = Not AutoCheckOnSelect 'Toggle the flag
                ' The menu check mark mirrors the new AutoCheckOnSelect value.
                context_item.Checked = AutoCheckOnSelect
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a workflow chosen from the recent list. Under ArcMap the file name is stored in
    ''' msWorkflowNameForTimer and opening is deferred to Timer1.
    ''' </summary>
    Private Sub mruWorkflows_MRUMenuItemClicked(ByVal sender As Object, ByVal e As Esri.Apf.Windows.MRUMenuItemEvent) Handles mruWorkflows.MRUMenuItemClicked

        If mbRunningInArcmap Then
            msWorkflowNameForTimer = e.MRUItemText
            Me.mWorkForTimer = TaskAssistant.enumWorkForTimer.enumWorkMRUListClick
            Timer1.Start()
        Else
            Reset()
            OpenWorkflow(e.MRUItemText)
        End If

    End Sub

#End Region

#Region "ContextMenu"
    ''' <summary>
    ''' Runs each time the context menu opens and looks up the step under mptMouse.
    ''' </summary>
    Private Sub ctxmenuWorkflow_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxmenuWorkflow.Popup

        'verify if reset step is disabled.  It is disabled when step was never affected
        Dim si As StepInfo = GetStepAt(Me.mptMouse)
        If si IsNot Nothing Then
            ' Reset Step is enabled only for an executed step. If there is no step under the mouse,
            ' it is disabled.
            Me.mnuResetStep.Enabled = (si.Status = StepInfo.enumStepStatus.enumStepExecuted)
        Else
            Me.mnuResetStep.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' General items are always enabled, while save, save-as, close, copy and reset follow bEnable,
    ''' i.e. whether a workflow is present.
    ''' </summary>
    Private Sub EnableWorkflowMenuItems(ByVal bEnable As Boolean)
        Me.mnuNewWorkflow.Enabled = True
        Me.mnuOpenWorkflow.Enabled = True
        Me.mnuRecentWorkflow.Enabled = True
        Me.mnuStyleManager.Enabled = True
        Me.mnuShowToolbar.Enabled = True
        Me.mnuAboutTA.Enabled = True
        Me.mnuShowCheckboxes.Enabled = True
        Me.mnuSaveWorkflow.Enabled = bEnable
        Me.mnuSaveAsWorkflow.Enabled = bEnable
        Me.mnuCloseWorkflow.Enabled = bEnable
        Me.mnuCopyWorkflow.Enabled = bEnable
        Me.mnuResetWorkflow.Enabled = bEnable

    End Sub

    ''' <summary>
    ''' Enables step items from the node passed in. Nothing means no workflow, so all four items are
    ''' disabled. A read-only step still allows New Step but disables delete, rename and copy.
    ''' </summary>
    Private Sub EnableStepMenuItems(ByVal selNode As TreeNode)
        Dim bHasWorkflow As Boolean
        Dim bCanAddStep As Boolean
        If selNode Is Nothing Then
            bHasWorkflow = False
            bCanAddStep = False
        Else
            bHasWorkflow = True
            Dim si As StepInfo = CType(selNode.Tag, StepInfo)
            bCanAddStep = (si.ReadOnly = False)
        End If
        Me.mnuNewStep.Enabled = bHasWorkflow
        Me.mnuDeleteStep.Enabled = bHasWorkflow And bCanAddStep
        Me.mnuRenameStep.Enabled = bHasWorkflow And bCanAddStep
        Me.mnuCopyStep.Enabled = bHasWorkflow And bCanAddStep
    End Sub

#End Region
#End Region

End Class
