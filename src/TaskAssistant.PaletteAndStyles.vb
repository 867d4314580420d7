' Manages the step tree's command palette button, one-time control setup, and the images and
' colors shown for each step node. Palette items are built from command or GP configs and tagged
' with their drop-down index. Clicking an item makes it the button's current item through
' UpdatePalette, then raises the palette event either directly or by handing it to Timer1 when
' mbRunningInArcmap is set. InitControl runs once, guarded by mbInitCalled: it sets the mode,
' resets the palette, loads the default node styles into the shared StyleManager, and always ends
' by raising OnInitTaskAssistant. Node images resolve through GetStyleImage, which falls back to
' GetDefaultStyleImage by tree position and finally to index 0.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Esri.Apf.Apps.TaskAssistantSDK.Common.LogEvent
Imports Esri.Apf.Common.Logging
Imports Esri.Apf.Windows.WinForms
Imports Esri.Apf.Common.ConfigFiles
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Windows.Controls
Imports System.Xml
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo
Imports Esri.Apf.Windows

Partial Public Class TaskAssistant
    Inherits BaseControl


    ''' <summary>
    ''' Works only in design mode. When bResetSelectedNode is True, it first selects the node under
    ''' the last recorded mouse point, mptMouse, instead of keeping the current selection.
    ''' mbIgnoreSelect is set around that assignment so that handlers which check it can skip this
    ''' programmatic selection.
    ''' </summary>
    Private Sub RenameStepNode(ByVal bResetSelectedNode As Boolean)
        'Change the label about the selected node to allow inline editing
        If Mode <> enumTAMode.modeDesign Then Exit Sub
        Dim tStepInfo As StepInfo

        If bResetSelectedNode = True Then
            'we want to initiate edit of the node under the mouse instead of the selected node
            mbIgnoreSelect = True
            ' GetNodeAt returns Nothing when no node lies under the point, so SelectedNode becomes
            ' Nothing and the check below skips editing.
            tvwsteps.SelectedNode = tvwsteps.GetNodeAt(mptMouse)
            mbIgnoreSelect = False
        End If

        If tvwsteps.SelectedNode IsNot Nothing Then
            tStepInfo = DirectCast(tvwsteps.SelectedNode.Tag, StepInfo)
            ' Read-only steps never enter label editing. LabelEdit is switched on only here;
            ' InitControl turns it off.
            If tStepInfo.ReadOnly = False Then
                tvwsteps.LabelEdit = True
                tvwsteps.SelectedNode.BeginEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every element must be an ArcCommandItemConfig, or DirectCast throws InvalidCastException.
    ''' Items are added in list order, so their tags come out as 0, 1, 2 and so on.
    ''' </summary>
    Public Sub AddItemsToPalette(ByVal lCmdItems As System.Collections.IList)
        Dim e As System.Collections.IEnumerator = lCmdItems.GetEnumerator
        While e.MoveNext
            AddItemToPalette(DirectCast(e.Current, ArcCommandItemConfig))
        End While
    End Sub

    Public Sub AddItemToPalette(ByVal pCmdItemConfig As ArcCommandItemConfig)
        ' The command overload passes the item's params and True; the GP overload passes an empty
        ' params string and False.
        Dim mnuMenuItem As ArcGISToolStripMenuItem = New ArcGISToolStripMenuItem(pCmdItemConfig.msProgId, pCmdItemConfig.msCaption, pCmdItemConfig.msMessage, pCmdItemConfig.msParams, True)
        AddHandler mnuMenuItem.ArcGISToolStripMenuItemClicked, AddressOf ContextPaletteToolStripItem_Click

        ' The tag is the item count taken before Add, which is the item's own index: the third
        ' item added gets 2. UpdatePalette copies this tag onto the button. After ResetPalette
        ' clears the items, numbering starts again at 0.
        mnuMenuItem.Tag = tbtnPalette.DropDownItems.Count
        If Not (pCmdItemConfig.mBmpImage Is Nothing) Then mnuMenuItem.Image = pCmdItemConfig.mBmpImage
        tbtnPalette.DropDownItems.Add(mnuMenuItem)
        ' Adding any item enables and shows the button; in this code only ResetPalette disables
        ' and hides it again.
        tbtnPalette.Enabled = True
        tbtnPalette.Visible = True
    End Sub

    Public Sub AddItemToPalette(ByVal pGPItemConfig As GPItemConfig)
        Dim mnuMenuItem As ArcGISToolStripMenuItem = New ArcGISToolStripMenuItem(pGPItemConfig.msName, pGPItemConfig.msDisplayName, pGPItemConfig.msDescription, "", False)
        AddHandler mnuMenuItem.ArcGISToolStripMenuItemClicked, AddressOf ContextPaletteToolStripItem_Click

        mnuMenuItem.Tag = tbtnPalette.DropDownItems.Count
        Dim tBitmap As Bitmap = Nothing
        ' The image comes from ImageListGP by tool type: index 0 for a toolbox, 1 for a toolset, 2
        ' for a tool. Any other type leaves the item with no image.
        If pGPItemConfig.mToolType = GPItemConfig.GPToolType.enumToolBox Then
            tBitmap = CType(ImageListGP.Images(0), System.Drawing.Bitmap)
        ElseIf pGPItemConfig.mToolType = GPItemConfig.GPToolType.enumToolSet Then
            tBitmap = CType(ImageListGP.Images(1), System.Drawing.Bitmap)
        ElseIf pGPItemConfig.mToolType = GPItemConfig.GPToolType.enumTool Then
            tBitmap = CType(ImageListGP.Images(2), System.Drawing.Bitmap)
        End If
        If Not (tBitmap Is Nothing) Then mnuMenuItem.Image = tBitmap
        tbtnPalette.DropDownItems.Add(mnuMenuItem)
        tbtnPalette.Enabled = True
        tbtnPalette.Visible = True
    End Sub

    ''' <summary>
    ''' Returns the button to its empty state: click handlers detached, empty image and tooltip
    ''' restored, items cleared, button disabled and hidden.
    ''' </summary>
    Public Sub ResetPalette()
        For Each tToolStripItem As ToolStripMenuItem In tbtnPalette.DropDownItems
            If TypeOf tToolStripItem Is ArcGISToolStripMenuItem Then
                RemoveHandler DirectCast(tToolStripItem, ArcGISToolStripMenuItem).ArcGISToolStripMenuItemClicked, New ArcGISToolStripMenuItem.ArcGISToolStripMenuItemClickedEventHandler(AddressOf ContextPaletteToolStripItem_Click)
            End If
        Next

        tbtnPalette.ToolTipText = ""
        ' This is the same empty image that UpdatePalette shows for an item that has no image of
        ' its own.
        tbtnPalette.Image = ImageListTA.Images(mEmptyButtonIndex)
        ' Mono's setter stores Nothing and then throws a NullReferenceException.
        Try
            tbtnPalette.DropDown = Nothing
        Catch ex As NullReferenceException
        End Try
        tbtnPalette.DropDownItems.Clear()
        tbtnPalette.Enabled = False
        tbtnPalette.Visible = False
    End Sub

    ''' <summary>
    ''' Makes one drop-down item the button's current item. Passing Nothing picks the first item;
    ''' with no items at all, nothing changes.
    ''' </summary>
    Public Sub UpdatePalette(ByVal mnuItem As ArcGISToolStripMenuItem)
        If mnuItem Is Nothing AndAlso tbtnPalette.DropDownItems.Count > 0 Then
            mnuItem = CType(tbtnPalette.DropDownItems(0), ArcGISToolStripMenuItem)
        End If
        If mnuItem Is Nothing Then Exit Sub

        tbtnPalette.ToolTipText = mnuItem.ToolTip
        If mnuItem.Image Is Nothing Then
            tbtnPalette.Image = ImageListTA.Images(mEmptyButtonIndex)
        Else
            tbtnPalette.Image = mnuItem.Image
        End If
        ' The button takes the item's index tag. For example, clicking the third item sets the
        ' button's Tag to 2.
        tbtnPalette.Tag = mnuItem.Tag
        ' Does anything only when running in ArcMap, where a repaint is queued.
        RefreshControlForArcmap()
    End Sub

    ''' <summary>
    ''' The button is updated first, so it already shows the clicked item. When mbRunningInArcmap is
    ''' set, the event args and a work code are stored and Timer1 is started, and
    ''' OnPaletteItemClicked is not raised here. Otherwise the event is raised at once.
    ''' </summary>
    Private Sub ContextPaletteToolStripItem_Click(ByVal sender As Object, ByVal e As ArcGISToolStripMenuItemEventArgs)
        UpdatePalette(CType(e.ArcGISToolStripMenuItem, ArcGISToolStripMenuItem))
        If mbRunningInArcmap Then
            mePaletteItemEventForTimer = e
            mWorkForTimer = enumWorkForTimer.enumWorkCmdMenuItemClicked
            Timer1.Start()
        Else
            OnPaletteItemClicked(e)
        End If
    End Sub

    ''' <summary>
    ''' The validation form's enabled state is changed only while steps are being validated.
    ''' Disabling also hides tooltips, but enabling does not show them again.
    ''' </summary>
    Public Sub EnableForm(ByVal bEnable As Boolean)
        If ValidatingSteps Then
            frmValidationItems.Enabled = bEnable
        End If
        If bEnable = False Then
            HideTooltips(True)
        End If
    End Sub
    ''' <summary>
    ''' Public entry to InitControl; later calls only log and return.
    ''' </summary>
    Public Sub Init()
        InitControl()
    End Sub
    ''' <summary>
    ''' Resets only the style-file read action. It does not clear mbInitCalled, so calling Init
    ''' after Reset still does nothing.
    ''' </summary>
    Public Sub Reset()
        ResetControl()
    End Sub

    Private Sub ResetControl()
        mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.ProcessSeparately
    End Sub
    ''' <summary>
    ''' mbInitCalled is set before any setup work, so even if a later step throws, the control stays
    ''' marked as initialized and this method is not run again.
    ''' </summary>
    Private Sub InitControl()
        If mbInitCalled Then
            Log("InitControl - already initialized. Done.")
            Exit Sub
        End If
        Log("Begin InitControl")
        mbInitCalled = True
        mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.ProcessSeparately

        ' The designer always gets design mode. At run time the configured ExecuteOnlyMode chooses
        ' between execute-only and design.
        If Me.DesignMode = True Then
            'Force "design mode" - don't let Arcmap run in executeonly
            Mode = enumTAMode.modeDesign
        Else
            If TAConfig.Instance.ExecuteOnlyMode = True Then
                Mode = enumTAMode.modeExecuteOnly
            Else
                Mode = enumTAMode.modeDesign
            End If
        End If

        mptInitial = Point.Empty
        mptMouse = Point.Empty
        mptMouseLoc = Point.Empty

        tvwsteps.AllowDrop = True
        tvwsteps.HideSelection = False
        tvwsteps.LabelEdit = False
        mCurrentWorkflow.FileName = ""

        mNodeCut = Nothing
        mbIgnoreEvents = False

        ' Configuration is read and the palette is reset only at run time; in the designer the
        ' designer's values are kept.
        If Me.DesignMode = False Then
            RestrictGUIOpenCloseMode = TAConfig.Instance.RestrictGUIOpenClose
            ResetPalette()
        End If

        EnableToolbarButtons(Nothing)
        EnableWorkflowMenuItems(False)
        EnableStepMenuItems(Nothing)

        mnuPasteStep.Enabled = False
        mnuPasteStepChildren.Enabled = False
        mnuPasteWorkflow.Enabled = False

        If Me.DesignMode = False Then
            ShowCheckBoxes = TAConfig.Instance.ShowCheckBoxes
            ' When the auto-check menu is not offered, AutoCheckOnSelect is forced to True so the
            ' user cannot be left without it; otherwise the configured value is used.
            If ShowAutoCheckOnSelectMenu = False Then
                AutoCheckOnSelect = True
            Else
                AutoCheckOnSelect = TAConfig.Instance.AutoCheckOnSelect
            End If
        End If
        ' The menu text is a toggle: it offers "hide" while checkboxes are shown and "show" while
        ' they are hidden.
        If ShowCheckBoxes = True Then
            mnuShowCheckboxes.Text = My.Resources.sHideCheckboxes
        Else
            mnuShowCheckboxes.Text = My.Resources.sShowCheckboxes
        End If
        mnuAutoCheck.Checked = AutoCheckOnSelect

        mbShowStepState = True

        If Me.DesignMode = False Then
            ' Clipboard changes are routed to CheckClipboardData so the paste menu items, disabled
            ' just above, can be updated later.
            mClipboardMonitor.StartMonitoring(AddressOf CheckClipboardData)
            mWorkflowReader = New WorkflowReader(Me)
            ' If reading the setting fails, the error is logged and auto-loading falls back to
            ' True.
            Try
                mbAutoLoadWorkflows = TAConfig.Instance.AutoLoadWorkflows
            Catch ex As Exception
                LogException("InitControl, exception reading config for AutoLoadWorkflows:", ex)
                mbAutoLoadWorkflows = True  'default value
            End Try

            ' The default styles are loaded before mStyleManager is taken, so the image list
            ' attached to the tree already holds their images. The image list is assigned only
            ' once the tree's handle exists.
            LoadNodeStyles()

            mStyleManager = StepConfiguration.Instance.StyleManager
            If tvwsteps.Created = True Then
                tvwsteps.ImageList = mStyleManager.ImageList
            End If

            ' An existing context menu is kept; the workflow menu is assigned only when none is
            ' set.
            If tvwsteps.ContextMenu Is Nothing Then tvwsteps.ContextMenu = ctxmenuWorkflow
            Log("Contextmenu is '" & tvwsteps.ContextMenu.ToString)

            ' The timer is left stopped with no pending work. ContextPaletteToolStripItem_Click
            ' starts it later.
            mWorkForTimer = enumWorkForTimer.enumWorkDoNothing
            Timer1.Interval = mDefDelay
            Timer1.Stop()
        End If

        mbIsDirty = False

        ' Ensure that this is always fired
        OnInitTaskAssistant(EventArgs.Empty)

        Log("Done InitControl")
    End Sub
    ''' <summary>
    ''' Moves the popup right by the measured width of the selected node's text, so it appears
    ''' beside the label. A node must be selected, because its Text is read without a check.
    ''' </summary>
    Protected Overloads Overrides Sub ShowPopup(ByVal objToShow As Object, ByVal ptLocation As Point)
        Dim tSiz As Size = MeasureText(tvwsteps.SelectedNode.Text)
        Dim ptLoc As New Point(ptLocation.X + tSiz.Width, ptLocation.Y)
        MyBase.ShowPopup(objToShow, ptLoc)
    End Sub
    ''' <summary>
    ''' Measures in the tree's font. ToSize truncates, so a measured width of 52.7 becomes 52. The
    ''' Graphics object is disposed when the Using block ends.
    ''' </summary>
    Private Function MeasureText(ByVal sText As String) As Size
        Using tGraph As Graphics = CreateGraphics()
            Return tGraph.MeasureString(sText, tvwsteps.Font).ToSize()
        End Using
    End Function
    ''' <summary>
    ''' PostMessage queues the erase and paint messages rather than painting at once. The background
    ''' erase is posted ahead of the paint.
    ''' </summary>
    Private Sub RefreshControlForArcmap()
        If mbRunningInArcmap = True Then
            PostMessage(Handle, WM_ERASEBKGND, IntPtr.Zero, IntPtr.Zero) 'need to repaint background here
            PostMessage(Handle, WM_PAINT, IntPtr.Zero, IntPtr.Zero)
        End If
    End Sub
    ''' <summary>
    ''' The workflow is marked dirty only when a cut node was actually pending; clearing an empty
    ''' cut is a no-op.
    ''' </summary>
    Private Sub ClearCutNode()
        If mNodeCut Is Nothing Then Exit Sub
        mbIsDirty = True
        mNodeCut = Nothing
    End Sub
    ''' <summary>
    ''' Adds the Tag of every descendant in depth-first pre-order, but not nodCurrent itself. For A
    ''' with children B (which holds C) and D, the result is B, C, D.
    ''' </summary>
    Private Sub CollectNodes(ByVal arrSteps As ArrayList, ByVal nodCurrent As TreeNode)
        'Build an array of steps based on a given start node
        For Each nodNew As TreeNode In nodCurrent.Nodes
            arrSteps.Add(nodNew.Tag)
            If nodNew.Nodes.Count > 0 Then CollectNodes(arrSteps, nodNew)
        Next
    End Sub
    ''' <summary>
    ''' Walks nodCurrent's whole subtree in pre-order, adding only the steps that come after
    ''' ipStartStep; the start step itself is not added. bStarted is passed ByRef so the flag
    ''' carries across sibling calls. For root R with children S1 and S2 (which holds S3), starting
    ''' at S2 yields only S3. If the caller passes bStarted as True, every node is added, nodCurrent
    ''' included.
    ''' </summary>
    Private Sub CollectNodes(ByVal arrSteps As ArrayList, ByVal nodCurrent As TreeNode, ByVal ipStartStep As StepInfo, ByRef bStarted As Boolean)
        'Build an array of steps based on a given start node
        If bStarted Then
            arrSteps.Add(nodCurrent.Tag)
        ElseIf nodCurrent.Tag Is ipStartStep Then
            bStarted = True
        End If
        For Each nodNew As TreeNode In nodCurrent.Nodes
            CollectNodes(arrSteps, nodNew, ipStartStep, bStarted)
        Next
    End Sub

    ''' <summary>
    ''' Loads an embedded resource. A name that already starts with the type's namespace is used
    ''' as-is; otherwise the namespace and "." are put in front, so "Icon.bmp" becomes
    ''' "&lt;namespace&gt;.Icon.bmp". Any failure, such as a missing resource, is logged and returns
    ''' Nothing.
    ''' </summary>
    Private Function GetBitmap(ByVal sBitmapName As String) As Bitmap
        Try
            If sBitmapName.StartsWith(Me.GetType().Namespace) Then
                Return New Bitmap(Me.GetType().Assembly.GetManifestResourceStream(sBitmapName))
            Else
                Return New Bitmap(Me.GetType().Assembly.GetManifestResourceStream(Me.GetType().Namespace + "." + sBitmapName))
            End If
        Catch ex As Exception
            LogException("GetBitmap. Exception accessing '" & sBitmapName & "':", ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Makes sure each name in StyleManager.msDefaultStyles has a usable default style. An existing
    ''' style is accepted if it has a default image and a non-negative ImageIndex, possibly after
    ''' UpdateStyleImageIndeces. Otherwise a new style is built from three ImageListTA images and
    ''' added. The dictionary maps each style name to an Integer array of at least three image-list
    ''' indices. A name with no entry there fails inside the Try, is logged, and the loop goes on
    ''' with the next style.
    ''' </summary>
    Private Sub LoadNodeStyles()
        Dim dctDefaultIndeces As New System.Collections.Specialized.HybridDictionary(5)
        dctDefaultIndeces.Add("Root", mDefaultRootIndex)
        dctDefaultIndeces.Add("Parent", mDefaultParentIndex)
        dctDefaultIndeces.Add("Task", mDefaultTaskIndex)
        dctDefaultIndeces.Add("Help", mDefaultHelpIndex)
        dctDefaultIndeces.Add("Mandatory", mDefaultMandatoryIndex)
        dctDefaultIndeces.Add("Warning", mDefaultWarningIndex)
        dctDefaultIndeces.Add("Information", mDefaultInformationIndex)

        Dim tStyle As StepInfoStyle = Nothing
        Dim bFound As Boolean
        For Each sStyleName As String In StyleManager.msDefaultStyles
            Log("LoadNodeStyles: processing '" & sStyleName & "'...")
            bFound = False
            With StepConfiguration.Instance.StyleManager
                tStyle = .DefaultStyle(sStyleName)
                If tStyle IsNot Nothing Then
                    If tStyle.DefaultImage IsNot Nothing Then
                        If tStyle.ImageIndex >= 0 Then
                            bFound = True
                        Else
                            .UpdateStyleImageIndeces(tStyle)
                            If tStyle.ImageIndex >= 0 Then bFound = True
                        End If
                    End If
                End If
                If bFound = False Then
                    Log("Making default style '" & sStyleName & "'")
                    Try
                        Dim arrImgIndeces() As Integer
                        arrImgIndeces = CType(dctDefaultIndeces(sStyleName), Integer())
                        ' The three images are taken from array positions 0, 1 and 2 of that
                        ' style's entry.
                        tStyle = ReadWriteStepInfoStyle.MakeStyle(sStyleName, True, ImageListTA.Images(arrImgIndeces(0)), ImageListTA.Images(arrImgIndeces(1)), ImageListTA.Images(arrImgIndeces(2)))
                        .Add(tStyle, True)
                    Catch ex As Exception
                        LogException("Exception creating default style '" & sStyleName & "': ", ex)
                    End Try
                Else
                    Log("Default style '" & sStyleName & "' checks ok")
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' When a step's style name is among the removed styles, the step gets a replacement style
    ''' chosen by tree position. A node with no parent gets the root style even if it has children;
    ''' a leaf gets the task style; any other node gets the parent style. Recursion is done here
    ''' rather than in RefreshNodeStyles, so this replacement check runs at every level.
    ''' </summary>
    Private Sub UpdateNodeStyles(ByVal tNode As TreeNode, ByVal bRecurse As Boolean)
        Dim tStep As StepInfo = CType(tNode.Tag, StepInfo)

        If StepConfiguration.Instance.StyleManager.RemovedStyles.Count > 0 Then
            If tStep.NodeStyle IsNot Nothing Then
                If StepConfiguration.Instance.StyleManager.RemovedStyles.Contains(tStep.NodeStyle.Name) Then
                    If tNode.Parent Is Nothing Then
                        tStep.NodeStyle = StepConfiguration.Instance.StyleManager.RootStyle
                    ElseIf tNode.Nodes.Count = 0 Then
                        tStep.NodeStyle = StepConfiguration.Instance.StyleManager.TaskStyle
                    Else
                        tStep.NodeStyle = StepConfiguration.Instance.StyleManager.ParentStyle
                    End If
                End If
            End If
        End If

        ' bRecurse is False because this method handles the recursion itself.
        RefreshNodeStyles(tNode, False)

        If bRecurse = False Then Exit Sub
        For Each nodNew As TreeNode In tNode.Nodes
            UpdateNodeStyles(nodNew, True)
        Next
    End Sub
    ''' <summary>
    ''' Recomputes a node's image indices, color and font from its step's style and, when
    ''' ShowStepState is on, from the step's status.
    ''' </summary>
    Private Sub RefreshNodeStyles(ByVal tNode As TreeNode, ByVal bRecurse As Boolean)
        Dim tStep As StepInfo = CType(tNode.Tag, StepInfo)

        'Translate clone styles into actual styles that are in the stylemanager
        If tStep.NodeStyle IsNot Nothing Then
            ' The step may hold a clone, so its style is swapped for the manager's instance with
            ' the same name. If FindStyle yields Nothing, the node falls back below to the default
            ' color and font and to the tree-position images.
            tStep.NodeStyle = StepConfiguration.Instance.StyleManager.FindStyle(tStep.NodeStyle.Name)
        End If

        If tNode.IsExpanded Then
            tNode.ImageIndex = GetStyleImage(tStep, enumStyleImageType.OpenImage, ShowStepState)
        Else
            tNode.ImageIndex = GetStyleImage(tStep, enumStyleImageType.DefaultImage, ShowStepState)
        End If
        tNode.SelectedImageIndex = GetStyleImage(tStep, enumStyleImageType.SelectedImage, ShowStepState)

        'Reset the formatting
        Dim tColor As Color = Color.Empty
        ' Color.Empty and a Nothing font make the TreeNode use the tree's own color and font.
        Dim tFont As Font = Nothing
        If tStep.NodeStyle IsNot Nothing Then
            tColor = tStep.NodeStyle.FontColor
            tFont = New Font(tvwsteps.Font, tStep.NodeStyle.FontStyle)
        End If

        ' Step state overrides the style color with gray for mandatory or warning evaluations, and
        ' for executed steps when LockSteps or EnforceStepOrder is on. The style's font is kept.
        If ShowStepState Then
            If tStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                tColor = Color.Gray
            ElseIf tStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                tColor = Color.Gray
            End If

            'if execution order is enforced, disable the steps that have already been done
            If tStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                tColor = Color.Gray
            End If
        End If

        tNode.ForeColor = tColor
        tNode.NodeFont = tFont

        If bRecurse = False Then Exit Sub
        For Each nodNew As TreeNode In tNode.Nodes
            RefreshNodeStyles(nodNew, True)
        Next
    End Sub

    ''' <summary>
    ''' Chooses an image index in order. First the style's index for the requested image type,
    ''' falling back to the base ImageIndex for open and selected images. Then, when status is
    ''' included, an executed step under LockSteps or EnforceStepOrder takes priority over a
    ''' mandatory or warning evaluation, each falling back to its general image. Anything still
    ''' negative goes to GetDefaultStyleImage. For example: OpenImageIndex -1 and ImageIndex 4 give
    ''' 4; if the step is also executed and locked, with ExecutedOpenImageIndex -1 and
    ''' ExecutedImageIndex 7, the result is 7.
    ''' </summary>
    Private Function GetStyleImage(ByVal pStep As StepInfo, ByVal enumImageType As enumStyleImageType, ByVal bInclStatusEval As Boolean) As Integer
        If pStep Is Nothing Then
            'This is the case if the control is running in VS designer
            If Not mStyleManager.TaskStyle Is Nothing Then
                Return mStyleManager.TaskStyle.ImageIndex
            End If
            Return 0
        End If

        'make a best effort to return something, even if we can not find the configured style - a bug in the xml file probably caused it to be lost.
        Dim iDefaultImage As Int32 = -1
        If pStep.NodeStyle IsNot Nothing Then
            Select Case enumImageType
                Case enumStyleImageType.DefaultImage
                    iDefaultImage = pStep.NodeStyle.ImageIndex
                    'get status (executed, evaluated etc) if mapping enabled
                    If bInclStatusEval = True Then
                        ' Executed is checked first, so a locked step that is both executed and
                        ' mandatory shows the executed image.
                        If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                            iDefaultImage = pStep.NodeStyle.ExecutedImageIndex
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                            iDefaultImage = pStep.NodeStyle.InvalidEvaluatedImageIndex
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                            iDefaultImage = pStep.NodeStyle.InvalidEvaluatedImageIndex
                        End If
                    End If
                Case enumStyleImageType.OpenImage
                    iDefaultImage = pStep.NodeStyle.OpenImageIndex
                    If iDefaultImage < 0 Then
                        iDefaultImage = pStep.NodeStyle.ImageIndex
                    End If
                    'get status (executed, evaluated etc) if mapping enabled
                    If bInclStatusEval = True Then
                        If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                            iDefaultImage = pStep.NodeStyle.ExecutedOpenImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = pStep.NodeStyle.ExecutedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                            iDefaultImage = pStep.NodeStyle.InvalidEvaluatedOpenImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = pStep.NodeStyle.InvalidEvaluatedImageIndex
                            End If

                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                            iDefaultImage = pStep.NodeStyle.InvalidEvaluatedOpenImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = pStep.NodeStyle.InvalidEvaluatedImageIndex
                            End If
                        End If
                    End If
                Case enumStyleImageType.SelectedImage
                    iDefaultImage = pStep.NodeStyle.SelectedImageIndex
                    If iDefaultImage < 0 Then
                        iDefaultImage = pStep.NodeStyle.ImageIndex
                    End If
                    'get status (executed, evaluated etc) if mapping enabled
                    If bInclStatusEval = True Then
                        If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                            iDefaultImage = pStep.NodeStyle.ExecutedSelectedImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = pStep.NodeStyle.ExecutedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                            iDefaultImage = pStep.NodeStyle.InvalidEvaluatedSelectedImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = pStep.NodeStyle.InvalidEvaluatedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                            iDefaultImage = pStep.NodeStyle.InvalidEvaluatedSelectedImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = pStep.NodeStyle.InvalidEvaluatedImageIndex
                            End If
                        End If
                    End If
            End Select
        End If
        If iDefaultImage < 0 Then iDefaultImage = GetDefaultStyleImage(pStep, enumImageType, bInclStatusEval)

        Return iDefaultImage
    End Function

    ''' <summary>
    ''' Uses the same fallback chain as GetStyleImage, applied to the default style for the node's
    ''' tree position: root when there is no parent, parent when the node has children, task
    ''' otherwise. The step's TreeNode must be set, because its Parent is read directly.
    ''' </summary>
    Private Function GetDefaultStyleImage(ByVal pStep As StepInfo, ByVal enumImageType As enumStyleImageType, ByVal bInclStatusEval As Boolean) As Integer
        Dim nodStep As TreeNode = pStep.TreeNode
        Dim tDefStyle As StepInfoStyle = Nothing
        Dim iDefaultImage As Int32 = -1
        If nodStep.Parent Is Nothing Then
            tDefStyle = StepConfiguration.Instance.StyleManager.RootStyle
        ElseIf nodStep.Nodes.Count > 0 Then
            tDefStyle = StepConfiguration.Instance.StyleManager.ParentStyle
        Else
            tDefStyle = StepConfiguration.Instance.StyleManager.TaskStyle
        End If
        If tDefStyle IsNot Nothing Then
            Select Case enumImageType
                Case enumStyleImageType.DefaultImage
                    iDefaultImage = tDefStyle.ImageIndex
                    If bInclStatusEval = True Then
                        If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                            iDefaultImage = tDefStyle.ExecutedImageIndex
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                            iDefaultImage = tDefStyle.InvalidEvaluatedImageIndex
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                            iDefaultImage = tDefStyle.InvalidEvaluatedImageIndex
                        End If
                    End If
                Case enumStyleImageType.OpenImage
                    iDefaultImage = tDefStyle.OpenImageIndex
                    If iDefaultImage < 0 Then
                        iDefaultImage = tDefStyle.ImageIndex
                    End If
                    If bInclStatusEval = True Then
                        If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                            iDefaultImage = tDefStyle.ExecutedOpenImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = tDefStyle.ExecutedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                            iDefaultImage = tDefStyle.InvalidEvaluatedOpenImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = tDefStyle.InvalidEvaluatedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                            iDefaultImage = tDefStyle.InvalidEvaluatedOpenImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = tDefStyle.InvalidEvaluatedImageIndex
                            End If
                        End If
                    End If
                Case enumStyleImageType.SelectedImage
                    iDefaultImage = tDefStyle.SelectedImageIndex
                    If iDefaultImage < 0 Then
                        iDefaultImage = tDefStyle.ImageIndex
                    End If
                    If bInclStatusEval = True Then
                        If pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (LockSteps Or EnforceStepOrder) Then
                            iDefaultImage = tDefStyle.ExecutedSelectedImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = tDefStyle.ExecutedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalMandatory Then
                            iDefaultImage = tDefStyle.InvalidEvaluatedSelectedImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = tDefStyle.InvalidEvaluatedImageIndex
                            End If
                        ElseIf pStep.Evaluation = StepInfo.enumStepEvaluation.enumEvalWarning Then
                            iDefaultImage = tDefStyle.InvalidEvaluatedSelectedImageIndex
                            If iDefaultImage < 0 Then
                                iDefaultImage = tDefStyle.InvalidEvaluatedImageIndex
                            End If
                        End If
                    End If
            End Select
        End If
        ' When even the default style yields nothing, index 0, the first image in the list, is
        ' used so a node always has an image.
        If iDefaultImage < 0 Then iDefaultImage = 0

        Return iDefaultImage
    End Function

    ''' <summary>
    ''' Re-walks every top-level subtree only when some styles were saved or removed, then marks the
    ''' workflow dirty. The repaint below runs in all cases.
    ''' </summary>
    Private Sub mStyleManager_StylesUpdated(ByVal sender As Object, ByVal e As EventArgs) Handles mStyleManager.StylesUpdated
        'Need to go through each treenode and see if the style exists
        If StepConfiguration.Instance.StyleManager.SavedStyles.Count > 0 Or StepConfiguration.Instance.StyleManager.RemovedStyles.Count > 0 Then
            'Recurse the tree and snatch the steps that reference the adjusted styles.
            For Each nodTop As TreeNode In tvwsteps.Nodes
                UpdateNodeStyles(nodTop, True)
            Next

            mbIsDirty = True
        End If
        'Finally, update the control (kind of a kluge to paint the icon for the root node)
        Me.Invalidate(True)
        ' Update paints the invalidated area at once instead of waiting for the next paint
        ' message.
        Me.Update()
    End Sub

    ''' <summary>
    ''' Focus is passed on to a visible description tooltip or to the validation form. When both
    ''' apply, the validation form gets focus last and keeps it. Only when neither applies does the
    ''' tree view receive focus.
    ''' </summary>
    Private Sub TaskAssistant_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        If LogEvents = True Then Log("TaskAssistant_GotFocus: give focus to the treeview")
        Dim bSetFocus As Boolean = False
        If frmDescTooltip IsNot Nothing Then
            If frmDescTooltip.Visible = True Then
                frmDescTooltip.BringToFront()
                frmDescTooltip.Focus()
                bSetFocus = True
            End If
        End If
        If ValidatingSteps Then
            frmValidationItems.BringToFront()
            frmValidationItems.Focus()
            bSetFocus = True
        End If
        If bSetFocus = False Then
            If tvwsteps.Focused = False Then tvwsteps.Focus()
        End If
    End Sub
End Class
