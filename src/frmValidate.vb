' A Windows form that lists validation results for workflow steps in a two-level tree: one
' top-level node per step, with that step's errors beneath it and, in designer mode with the
' warnings button checked, its warnings too. LoadValidationItems builds the tree and counts items,
' then the private SelectStep(step, item) moves the selection and records the position in mSelStep
' and mSelItem. Next/previous navigation and the fix command read that position. Revalidating,
' resetting, refreshing and highlighting are handed to the host through raised events, and closing
' the form becomes a reset request. Each item node's Tag is 0 for an error or 1 for a warning, and
' the owner-draw handler uses it as an image index.
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class frmValidate
    Inherits Esri.Apf.Windows.BaseForm

#Region "Class Member Declarations"
    ''' <summary>
    ''' Index of the selected step among the tree's top-level nodes; it pairs with mSelItem to give
    ''' the current position.
    ''' </summary>
    Private mSelStep As Int32
    ''' <summary>
    ''' Index of the selected item among the children of the step node at mSelStep.
    ''' </summary>
    Private mSelItem As Int32
    ''' <summary>
    ''' True only while SelectStep(Int32, Int32) runs, so the public SelectStep(StepInfo) returns
    ''' early during that time.
    ''' </summary>
    Private mbIgnoreEvent As Boolean = False
    ''' <summary>
    ''' The step list last passed to LoadValidationItems, kept so toggling warnings can rebuild the
    ''' tree from it.
    ''' </summary>
    Private mcolItems As ArrayList
    Private mbIsDesigner As Boolean
    ''' <summary>
    ''' Both counts are reset and recounted on each load; warnings are counted even when they are
    ''' hidden from the tree.
    ''' </summary>
    Private mErrorCount As Integer = 0
    Private mWarningCount As Integer = 0
#End Region

#Region "Class Events"
    Public Event ValidateWorkflows()
    ''' <summary>
    ''' Raised by the reset button, the close button and every attempt to close the form.
    ''' </summary>
    Public Event ResetWorkflows()
    ''' <summary>
    ''' Raised only while the highlight checkbox is checked.
    ''' </summary>
    Public Event AfterValidationItemSelected(ByVal sender As Object, ByVal e As StepEventArgs)
    Public Event RefreshConfiguration()
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        tbarValidate.Renderer = New Esri.Apf.Windows.ArcGISToolstripRenderer
        mErrorCount = 0
        mWarningCount = 0
    End Sub

#Region " Public Properties "
    Public ReadOnly Property ErrorCount() As Integer
        Get
            Return mErrorCount
        End Get
    End Property

    Public ReadOnly Property WarningCount() As Integer
        Get
            Return mWarningCount
        End Get
    End Property

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Rebuilds the tree from scratch. In non-designer mode a step is skipped unless its
    ''' ValidationItems.ErrorCount is nonzero. A step node is created only when its first visible
    ''' item appears, so steps with nothing to show get no node. Example: designer mode, warnings
    ''' unchecked, a step with 0 errors and 2 warnings adds 2 to mWarningCount but no node.
    ''' </summary>
    Public Sub LoadValidationItems(ByVal colStepInfoItems As ArrayList, ByVal bIsDesigner As Boolean)
        tvwStepItems.BeginUpdate()
        tvwStepItems.Nodes.Clear()
        mcolItems = Nothing
        mcolItems = colStepInfoItems
        mbIsDesigner = bIsDesigner
        ' The warnings toggle is offered only in designer mode.
        tbtnWarnings.Visible = bIsDesigner
        mErrorCount = 0
        mWarningCount = 0

        For Each pStepInfo As StepInfo In colStepInfoItems
            Dim bAddStep As Boolean = True
            If bIsDesigner = False AndAlso pStepInfo.ValidationItems.ErrorCount = 0 Then bAddStep = False
            If bAddStep Then
                Dim nStep As TreeNode = Nothing
                For Each pValidationItem As ValidationItem In pStepInfo.ValidationItems
                    If pValidationItem.IsError Then
                        mErrorCount += 1
                        ' Creates the step node on the first shown item; its Tag holds the
                        ' StepInfo, which selection and fixing read back.
                        If nStep Is Nothing Then
                            nStep = tvwStepItems.Nodes.Add(pStepInfo.Name)
                            nStep.Tag = pStepInfo
                        End If
                        nStep.Nodes.Add(pValidationItem.ToStringInternal)
                        ' Tag 0 marks an error item; DrawNode uses it as the image index.
                        nStep.Nodes(nStep.Nodes.Count - 1).Tag = 0
                    Else
                        mWarningCount += 1
                        ' Warnings are added to the tree only in designer mode and only while the
                        ' warnings button is checked.
                        If bIsDesigner And tbtnWarnings.Checked Then
                            If nStep Is Nothing Then
                                nStep = tvwStepItems.Nodes.Add(pStepInfo.Name)
                                nStep.Tag = pStepInfo
                            End If
                            nStep.Nodes.Add(pValidationItem.ToStringInternal)
                            ' Tag 1 marks a warning item.
                            nStep.Nodes(nStep.Nodes.Count - 1).Tag = 1
                        End If
                    End If
                Next
                If Not nStep Is Nothing Then
                    If nStep.Nodes.Count = 0 Then
                        tvwStepItems.Nodes.Remove(nStep)
                    End If
                End If
            End If
        Next
        ' With at least one node, selection starts at the first item of the first step, and
        ' SelectStep sets the navigation buttons.
        If tvwStepItems.Nodes.Count > 0 Then
            tvwStepItems.ExpandAll()
            Me.SelectStep(0, 0)
            Me.tbtnFixItem.Enabled = True
        Else
            Me.tbtnNextItem.Enabled = False
            Me.tbtnPrevItem.Enabled = False
            Me.tbtnFixItem.Enabled = False
            ' With an empty tree, navigation and fixing are disabled and the stored position goes
            ' back to the start.
            mSelItem = 0
            mSelStep = 0
        End If
        tvwStepItems.EndUpdate()
        ' The button label shows the full warning count even when warnings are hidden.
        tbtnWarnings.Text = mWarningCount.ToString + " " + My.Resources.sWarningsButtonText
    End Sub

    ''' <summary>
    ''' Finds the top-level node whose Tag is this exact StepInfo object (a reference comparison)
    ''' and selects its first item. It does nothing when no node matches.
    ''' </summary>
    Public Sub SelectStep(ByVal ipStepInfo As StepInfo)
        If mbIgnoreEvent = True Then Exit Sub
        For Each pStepNode As TreeNode In tvwStepItems.Nodes
            If pStepNode.Tag Is ipStepInfo Then
                Me.SelectStep(pStepNode.Index, 0)
                Exit For
            End If
        Next
    End Sub

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' The close button does not close the form; it only asks the host to reset.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.OnResetWorkflows()
    End Sub

    ''' <summary>
    ''' Closing is always cancelled, so the form stays open and the host receives ResetWorkflows
    ''' instead.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.OnResetWorkflows()
        e.Cancel = True
    End Sub

    Private Sub tvwStepItems_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwStepItems.AfterSelect
        If e.Node Is Nothing Then
            Exit Sub
        End If
        ' Only mouse and keyboard selections are handled here. The selection assigned in SelectStep
        ' arrives with another action and is ignored, so it does not loop back into SelectStep.
        If e.Action = TreeViewAction.ByMouse Or e.Action = TreeViewAction.ByKeyboard Then
            Dim itemSelected As Integer
            Dim stepSelected As Integer
            Dim selStep As TreeNode
            Dim selItem As TreeNode
            If e.Node.Parent Is Nothing Then
                selStep = e.Node
                selItem = Nothing
            Else
                selStep = e.Node.Parent
                selItem = e.Node
            End If
            If selItem Is Nothing Then
                itemSelected = 0
            Else
                itemSelected = selItem.Index
            End If
            stepSelected = selStep.Index
            SelectStep(stepSelected, itemSelected)
        End If
    End Sub

    Private Sub tbarValidate_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tbarValidate.ItemClicked

        If e.ClickedItem Is tbtnNextItem Then
            SelectNextStep()
        ElseIf e.ClickedItem Is tbtnPrevItem Then
            SelectPrevStep()
        ElseIf e.ClickedItem Is tbtnFixItem Then
            FixCurrentStep()
        ElseIf e.ClickedItem Is tbtnRevalidate Then
            OnValidateWorkflows()
        ElseIf e.ClickedItem Is tbtnReset Then
            OnResetWorkflows()
        ElseIf e.ClickedItem Is tbtnRefresh Then
            OnRefreshConfiguration()
        ElseIf e.ClickedItem Is tbtnWarnings Then
            ' Flips the warnings filter and rebuilds from the stored list, which also moves the
            ' selection back to the first item.
            tbtnWarnings.Checked = Not tbtnWarnings.Checked
            LoadValidationItems(mcolItems, mbIsDesigner)
        End If
    End Sub

    Protected Sub OnValidateWorkflows()
        RaiseEvent ValidateWorkflows()
    End Sub

    Protected Sub OnResetWorkflows()
        RaiseEvent ResetWorkflows()
    End Sub

    Private Sub OnAfterItemSelected(ByVal e As StepEventArgs)
        If chkHighlightTA.Checked Then
            RaiseEvent AfterValidationItemSelected(Me, e)
        End If
    End Sub

    Protected Sub OnRefreshConfiguration()
        RaiseEvent RefreshConfiguration()
    End Sub

    ''' <summary>
    ''' Advances one item and wraps to the first item of the next step. Example: step 0 has 2 items
    ''' and the position is (0,1); mSelItem becomes 2, equal to the count, so the position becomes
    ''' (1,0). SelectStep disables the Next button at the last item.
    ''' </summary>
    Private Sub SelectNextStep()
        Dim pStepNode As TreeNode = tvwStepItems.Nodes(mSelStep)
        mSelItem += 1
        If mSelItem = pStepNode.Nodes.Count Then
            mSelItem = 0
            mSelStep += 1
        End If
        SelectStep(mSelStep, mSelItem)
    End Sub

    ''' <summary>
    ''' Steps back one item, wrapping to the last item of the previous step. Example: from (2,0),
    ''' mSelItem becomes -1, so the position becomes step 1 at index count-1. SelectStep disables
    ''' the Prev button at (0,0).
    ''' </summary>
    Private Sub SelectPrevStep()
        Dim pStepNode As TreeNode = tvwStepItems.Nodes(mSelStep)
        mSelItem -= 1
        If mSelItem < 0 Then
            mSelStep -= 1
            pStepNode = tvwStepItems.Nodes(mSelStep)
            mSelItem = pStepNode.Nodes.Count - 1
        End If
        SelectStep(mSelStep, mSelItem)
    End Sub

    ''' <summary>
    ''' An index outside the tree makes the Nodes indexer throw. The exception is caught, the
    ''' selection is cleared, and mSelStep and mSelItem keep their previous values.
    ''' </summary>
    Private Sub SelectStep(ByVal idxStepInfo As Int32, ByVal idxItem As Int32)
        If tvwStepItems.Nodes.Count = 0 Then Exit Sub

        mbIgnoreEvent = True
        Dim selStepInfo As StepInfo = Nothing
        Dim stepNode As TreeNode = Nothing
        Dim itemNode As TreeNode = Nothing
        Dim selSuccess As Boolean = False

        Try
            stepNode = tvwStepItems.Nodes(idxStepInfo)
            If stepNode Is Nothing = False Then
                itemNode = stepNode.Nodes(idxItem)
                selSuccess = True
                selStepInfo = stepNode.Tag
            End If
        Catch ex As Exception

        End Try
        If selSuccess = False Then
            tvwStepItems.SelectedNode = Nothing
        Else
            ' Setting SelectedNode raises AfterSelect with an action other than mouse or keyboard,
            ' which that handler ignores.
            tvwStepItems.SelectedNode = itemNode
            tvwStepItems.SelectedNode.EnsureVisible()
            ' The highlight request goes out before the new position is stored.
            OnAfterItemSelected(New StepEventArgs(selStepInfo))
            mSelStep = idxStepInfo
            mSelItem = idxItem
        End If

        ' Prev is disabled only at the very first item, position (0,0).
        If mSelStep = 0 And mSelItem = 0 Then
            tbtnPrevItem.Enabled = False
        Else
            tbtnPrevItem.Enabled = True
        End If
        ' Next stays enabled while a later step exists or a later item remains in the current
        ' step.
        If mSelStep < tvwStepItems.Nodes.Count - 1 Then
            tbtnNextItem.Enabled = True
        ElseIf mSelItem < stepNode.Nodes.Count - 1 Then
            tbtnNextItem.Enabled = True
        Else
            tbtnNextItem.Enabled = False
        End If
        mbIgnoreEvent = False
    End Sub

    ''' <summary>
    ''' Finds the ValidationItem whose ToStringInternal text matches the selected node's text,
    ''' ignoring case. It then opens the repair dialog for that item's type and writes the chosen
    ''' value back to the step. Exceptions from a dialog are swallowed.
    ''' </summary>
    Private Sub FixCurrentStep()
        If tvwStepItems.SelectedNode Is Nothing Then Exit Sub

        Dim stepNode As TreeNode = tvwStepItems.Nodes(mSelStep)
        Dim itemNode As TreeNode = stepNode.Nodes(mSelItem)
        Dim curStepInfo As StepInfo = CType(stepNode.Tag, StepInfo)
        Dim validateItem As ValidationItem = Nothing
        For Each pValidateItem As ValidationItem In curStepInfo.ValidationItems
            If pValidateItem.ToStringInternal.ToLower.CompareTo(itemNode.Text.ToLower) = 0 Then
                validateItem = pValidateItem
                Exit For
            End If
        Next
        ' None when the step was reset since the list was loaded.
        If validateItem Is Nothing Then Exit Sub
        Dim strNewItem As String = ""
        Select Case validateItem.ValidationType
            Case enumValidationItemType.badDataFrame
                Dim pFixDF As frmFixDataframe = Nothing
                Try
                    pFixDF = New frmFixDataframe
                    strNewItem = pFixDF.GetNewDataFrame(validateItem.ValidationMsg, StepConfiguration.Instance.GetDataFrameNames)
                    ' An empty string from the dialog means nothing was chosen, and the data frame
                    ' is left unchanged.
                    If strNewItem.Length > 0 Then
                        curStepInfo.DataFrame = strNewItem
                    End If
                Catch ex As Exception
                Finally
                    pFixDF = Nothing
                End Try
            Case enumValidationItemType.badLayer
                Dim pFixLayer As frmFixLayer = Nothing
                Try
                    ' The name of the layer the item reports as faulty, used to find the LayerInfo
                    ' to replace.
                    Dim strOldItem As String = validateItem.GetErrorItem
                    pFixLayer = New frmFixLayer
                    strNewItem = pFixLayer.GetNewLayer(validateItem.ValidationMsg, StepConfiguration.Instance.GetLayerItems(curStepInfo.DataFrame))
                    If strNewItem.Length > 0 Then
                        Dim pOldLayerInfo As LayerInfo = Nothing
                        ' Looks up the LayerInfo by name, ignoring case. The replacement copies
                        ' its vertex, edge, end, visibility, selectable and highlight settings
                        ' under the new name, and the old entry is removed after the new one is
                        ' added.
                        For Each pLayerInfo As LayerInfo In curStepInfo.LayerInfo
                            If pLayerInfo.Name.ToLower.CompareTo(strOldItem.ToLower) = 0 Then
                                pOldLayerInfo = pLayerInfo
                                Exit For
                            End If
                        Next
                        If pOldLayerInfo Is Nothing = False Then
                            Dim pNewLayerInfo As LayerInfo = _
                              New LayerInfo(strNewItem, "", pOldLayerInfo.Vertex, pOldLayerInfo.Edge, pOldLayerInfo.End, pOldLayerInfo.Visibility, pOldLayerInfo.Selectable, pOldLayerInfo.TOCHighlight)
                            curStepInfo.LayerInfo.Add(pNewLayerInfo)
                            curStepInfo.LayerInfo.Remove(pOldLayerInfo)
                        End If
                    End If
                Catch ex As Exception
                Finally
                    pFixLayer = Nothing
                End Try
            Case enumValidationItemType.badTargetLayer
                Dim pFixTL As frmFixTargetLayer = Nothing
                Try
                    pFixTL = New frmFixTargetLayer
                    ' The layer choices come from the step's current data frame, and that data
                    ' frame name is stamped onto the returned target layer.
                    Dim newTLI As TargetLayerItem = pFixTL.GetNewTargetLayer(validateItem.ValidationMsg, StepConfiguration.Instance.GetLayerItems(curStepInfo.DataFrame))
                    If Not (newTLI Is Nothing) Then
                        newTLI.DataFrameName = curStepInfo.DataFrame
                        curStepInfo.ForceProperties = True
                        curStepInfo.TargetLayer = newTLI
                        curStepInfo.ForceProperties = False
                    End If
                Catch ex As Exception
                Finally
                    pFixTL = Nothing
                End Try
            Case enumValidationItemType.badTemplate
                Dim pFixTemplate As frmFixTemplate = Nothing
                Try
                    pFixTemplate = New frmFixTemplate
                    'pass in the designtemplateitem, this will be null for task workflows
                    Dim newTemplate As StepTemplateInfo = pFixTemplate.GetNewTemplate(validateItem.ValidationMsg, StepConfiguration.Instance.GetLayerItems(curStepInfo.DataFrame), StepConfiguration.Instance.GetCompositeTemplates(curStepInfo.DataFrame), curStepInfo.TemplateItem)
                    If Not (newTemplate Is Nothing) Then
                        curStepInfo.ForceProperties = True
                        ' Only the layer name and template name are copied into the step's
                        ' existing template item; the object itself stays in place.
                        curStepInfo.TemplateItem.LayerName = newTemplate.LayerName
                        curStepInfo.TemplateItem.TemplateName = newTemplate.TemplateName
                        curStepInfo.ForceProperties = False
                    End If
                Catch ex As Exception
                Finally
                    pFixTemplate = Nothing
                End Try
            ' These types have no repair dialog, so an explanatory message is shown instead.
            Case enumValidationItemType.error
                MessageBox.Show(My.Resources.sValidateFixError & vbCrLf & My.Resources.sValidateFixError4, My.Resources.sValidateFixErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case enumValidationItemType.BadDesignDescription
                MessageBox.Show(My.Resources.sValidateFixWarning & vbCrLf & My.Resources.sValidateFixWarningNoDescription, My.Resources.sValidateFixErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case enumValidationItemType.BadDesignConfig
                MessageBox.Show(My.Resources.sValidateFixWarning & vbCrLf & My.Resources.sValidateFixWarningNoConfiguration, My.Resources.sValidateFixErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case enumValidationItemType.BadDesignParentConfig
                MessageBox.Show(My.Resources.sValidateFixWarning & vbCrLf & My.Resources.sValidateFixWarningParentConfigured, My.Resources.sValidateFixErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Any other validation type gets the generic cannot-fix message.
            Case Else
                MessageBox.Show(My.Resources.sValidateFixError & vbCrLf & My.Resources.sValidateFixError2 & vbCrLf & My.Resources.sValidateFixError3, My.Resources.sValidateFixErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

#End  Region

    Private Sub frmValidate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Owner-draw text mode means DrawNode paints each node's text while the tree draws lines
        ' and expand buttons.
        tvwStepItems.DrawMode = TreeViewDrawMode.OwnerDrawText
    End Sub

    ''' <summary>
    ''' Clears the node's area, then draws the text, highlighted when selected.
    ''' </summary>
    Private Sub tvwStepItems_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles tvwStepItems.DrawNode

        Using brBack As New SolidBrush(tvwStepItems.BackColor)
            e.Graphics.FillRectangle(brBack, e.Bounds)
        End Using

        If e.Node Is Nothing Then
            Exit Sub
        End If
        If e.Node.IsVisible = False Then
            Exit Sub
        End If

        Dim nodeBounds As Rectangle = e.Node.Bounds
        Dim iLeft As Integer = nodeBounds.Left

        ' Only leaf nodes get an image, so the StepInfo Tag on step nodes is never converted. The
        ' Tag (0 or 1) picks the image, drawn 4 pixels wide, and the text shifts right by 4. A Tag
        ' that cannot be converted or indexed throws, and the image is skipped.
        If e.Node.Nodes.Count = 0 AndAlso ImageList1.Images.Count > 0 Then
            Try
                Dim iImage As Integer = CInt(e.Node.Tag)
                e.Graphics.DrawImageUnscaled(ImageList1.Images(iImage), iLeft, e.Node.Bounds.Top, 4, 16)
                iLeft += 4
            Catch ex As Exception

            End Try
        End If

        Dim textBounds As New Rectangle(iLeft, e.Node.Bounds.Top, e.Node.Bounds.Width, e.Node.Bounds.Height)

        Dim nodeFont As Font = e.Node.NodeFont
        If nodeFont Is Nothing Then
            ' Falls back to the tree's own font when the node has none.
            nodeFont = CType(sender, TreeView).Font
        End If

        ' A selected node gets the system highlight with white text; any other node gets a white
        ' background with black text, whatever the tree's colours are.
        If (e.State And TreeNodeStates.Selected) <> 0 Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, textBounds)
            e.Graphics.DrawString(e.Node.Text, nodeFont, Brushes.White, textBounds.Left, textBounds.Top)
        Else
            e.Graphics.FillRectangle(Brushes.White, textBounds)
            e.Graphics.DrawString(e.Node.Text, nodeFont, Brushes.Black, textBounds.Left, textBounds.Top)
        End If
    End Sub
End Class
