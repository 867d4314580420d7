Imports Esri.Apf.Windows
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' The example host: a form holding a real TaskAssistant, doing the map application's part. It
''' hands itself in as the control's host, sets the mode, opens the workflow files named on the
''' command line and loads the map description that ships with it. Each selected step fills the
''' palette again and, in execute-only mode, is run as the map application would run it. Its Host
''' menu starts what only a host starts: validation, workflow properties, a step's style, the
''' summary viewer and the auto-load of workflows when a map document opens.
''' </summary>
''' <remarks>
''' Command line: [-design | -execute | -view] [-edittemplates] [-classicsnapping] [workflow.xml ...].
''' Without a mode switch the control stays in execute-only mode, as it starts.
''' </remarks>
Public Class frmExample
    Implements ITaskAssistantControlHost

    Private Const sMAP_DESCRIPTION As String = "SampleMap.xml"

    Private mbEditTemplates As Boolean
    Private mbClassicSnapping As Boolean
    Private meMode As TaskAssistant.enumTAMode = TaskAssistant.enumTAMode.modeExecuteOnly
    Private msWorkflowFiles As New List(Of String)
    Private msViewedWorkflow As String = ""
    Private WithEvents mfrmViewer As frmTaskAssistantViewer

    <STAThread()> _
    Public Shared Sub Main(ByVal sArgs() As String)
        Application.EnableVisualStyles()
        ' As a map application does, report an error in a command and go on (under Mono the
        ' WebBrowser has no print dialog, so the control's Print button throws).
        AddHandler Application.ThreadException, Sub(sender, e) MsgBox(e.Exception.Message, MsgBoxStyle.Exclamation)
        Application.Run(New frmExample(sArgs))
    End Sub

    ''' <summary>
    ''' Reads the switches and the workflow files from the command line.
    ''' </summary>
    Public Sub New(ByVal sArgs() As String)
        InitializeComponent()

        For Each sArg As String In sArgs
            Select Case sArg.ToLowerInvariant()
                Case "-design"
                    Me.meMode = TaskAssistant.enumTAMode.modeDesign
                Case "-execute"
                    Me.meMode = TaskAssistant.enumTAMode.modeExecuteOnly
                Case "-view"
                    Me.meMode = TaskAssistant.enumTAMode.modeViewOnly
                Case "-edittemplates"
                    Me.mbEditTemplates = True
                Case "-classicsnapping"
                    Me.mbClassicSnapping = True
                Case Else
                    Me.msWorkflowFiles.Add(Path.GetFullPath(sArg))
            End Select
        Next

        Me.TaskAssistant1.Host = Me
        ' The data files (the summary's XSLT) are copied beside the program, as an install would (the
        ' base folder is the program's, or the tests' when they create this form).
        TAConfig.Instance.InstallDataPath = AppDomain.CurrentDomain.BaseDirectory
        StepConfiguration.Instance.LoadMapDescription(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sMAP_DESCRIPTION))
    End Sub

#Region "ITaskAssistantControlHost"

    ''' <summary>
    ''' True when the -edittemplates switch was given.
    ''' </summary>
    Public Function UsingEditTemplates() As Boolean Implements ITaskAssistantControlHost.UsingEditTemplates
        Return Me.mbEditTemplates
    End Function

    ''' <summary>
    ''' True when the -classicsnapping switch was given.
    ''' </summary>
    Public Function UsingClassicSnapping() As Boolean Implements ITaskAssistantControlHost.UsingClassicSnapping
        Return Me.mbClassicSnapping
    End Function

#End Region

    ''' <summary>
    ''' Once the control has started: the mode and the workflows.
    ''' </summary>
    Private Sub frmExample_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.TaskAssistant1.Mode = Me.meMode

        For Each sFile As String In Me.msWorkflowFiles
            Me.TaskAssistant1.OpenWorkflow(sFile)
        Next
    End Sub

    ''' <summary>
    ''' The control empties the palette on every reset and close, so each selection fills it
    ''' again. In execute-only mode ArcMap would run the selected step: the example says which it
    ''' would run and marks it executed, unless the control ignores it or greys it as already run, and
    ''' under enforced order the next step becomes the one to evaluate. A selection that the control
    ''' makes for itself (IgnoreSelect: Shift+click for the details, a workflow opened) runs nothing.
    ''' </summary>
    Private Sub TaskAssistant1_AfterStepSelected(ByVal sender As Object, ByVal e As StepEventArgs) Handles TaskAssistant1.AfterStepSelected
        Me.TaskAssistant1.ResetPalette()
        Dim pCmdItem As New ArcCommandItemConfig
        pCmdItem.msProgId = "esriArcMapUI.ZoomInTool"
        pCmdItem.msCaption = "Zoom In"
        pCmdItem.msMessage = "Zoom in on the map"
        pCmdItem.msParams = ""
        Me.TaskAssistant1.AddItemToPalette(pCmdItem)

        Dim pGPItem As New GPItemConfig
        pGPItem.msName = "Analysis Tools;Buffer_analysis"
        pGPItem.msDisplayName = "Buffer"
        pGPItem.msDescription = "Buffer features by a distance"
        pGPItem.mToolType = GPItemConfig.GPToolType.enumTool
        Me.TaskAssistant1.AddItemToPalette(pGPItem)

        Dim pStep As StepInfo = e.StepInfo
        If Me.TaskAssistant1.Mode <> TaskAssistant.enumTAMode.modeExecuteOnly Or Me.TaskAssistant1.IgnoreSelect Then Return
        Dim bDone As Boolean = pStep.Status = StepInfo.enumStepStatus.enumStepExecuted And (Me.TaskAssistant1.LockSteps Or Me.TaskAssistant1.EnforceStepOrder)
        If pStep.Evaluation = StepInfo.enumStepEvaluation.enumIgnore Or bDone Then
            Me.lblStatus.Text = "Can't run now: " & pStep.Name
            Return
        End If
        Me.lblStatus.Text = "Would run step: " & pStep.Name
        pStep.Status = StepInfo.enumStepStatus.enumStepExecuted
        Me.TaskAssistant1.RefreshStep(pStep)
        If Me.TaskAssistant1.EnforceStepOrder Then
            For Each pNextStep As StepInfo In Me.TaskAssistant1.GetFollowingSteps(pStep)
                pNextStep.Evaluation = StepInfo.enumStepEvaluation.enumEvaluate
                Me.TaskAssistant1.RefreshStep(pNextStep)
                Exit For
            Next
        End If
    End Sub

    ''' <summary>
    ''' ArcMap would run the chosen command or tool; the example says which it would run.
    ''' </summary>
    Private Sub TaskAssistant1_PaletteItemClicked(ByVal sender As Object, ByVal e As ArcGISToolStripMenuItemEventArgs) Handles TaskAssistant1.PaletteItemClicked
        Me.lblStatus.Text = "Would run: " & e.ArcGISToolStripMenuItem.Text
    End Sub

#Region "Host menu"

    Private Sub mnuValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuValidate.Click
        Me.TaskAssistant1.ValidateNodes()
    End Sub

    Private Sub mnuWorkflowProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWorkflowProperties.Click
        Me.TaskAssistant1.WorkflowProperties()
    End Sub

    ''' <summary>
    ''' Fills the Step style submenu with the StyleManager's styles, the selected step's own
    ''' checked. Steps take a style only when one is selected in design mode.
    ''' </summary>
    Private Sub mnuHost_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHost.DropDownOpening
        Dim pStep As StepInfo = Me.TaskAssistant1.SelectedStep
        Me.mnuStepStyle.DropDownItems.Clear()
        For Each pStyle As StepInfoStyle In StepConfiguration.Instance.StyleManager.StepInfoStyles
            Dim mnuStyle As ToolStripItem = Me.mnuStepStyle.DropDownItems.Add(pStyle.Name, pStyle.DefaultImage, AddressOf Me.mnuStyle_Click)
            CType(mnuStyle, ToolStripMenuItem).Checked = pStep IsNot Nothing AndAlso pStep.NodeStyle Is pStyle
        Next
        Me.mnuStepStyle.Enabled = pStep IsNot Nothing AndAlso Me.TaskAssistant1.Mode = TaskAssistant.enumTAMode.modeDesign
    End Sub

    ''' <summary>
    ''' Gives the chosen style to the selected step; UpdateStep shows the step in it and marks the
    ''' workflow changed, so the style is saved with the workflow and in the style file beside it.
    ''' </summary>
    Private Sub mnuStyle_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pStep As StepInfo = Me.TaskAssistant1.SelectedStep
        pStep.NodeStyle = StepConfiguration.Instance.StyleManager.FindStyle(CType(sender, ToolStripItem).Text)
        Me.TaskAssistant1.UpdateStep(pStep)
    End Sub

    ''' <summary>
    ''' Shows the summary of the current workflow's file in the viewer, reusing an open viewer.
    ''' </summary>
    Private Sub mnuViewSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewSummary.Click
        Me.msViewedWorkflow = Me.TaskAssistant1.WorkflowFile
        If Me.mfrmViewer Is Nothing OrElse Me.mfrmViewer.IsDisposed Then
            Me.mfrmViewer = New frmTaskAssistantViewer
        End If
        Me.mfrmViewer.WorkflowText = Me.TaskAssistant1.TransformWorkflow(Me.msViewedWorkflow, Me.mfrmViewer.ShowCheckboxes)
        Me.mfrmViewer.Show(Me)
    End Sub

    ''' <summary>
    ''' The viewer's Show checkboxes item: the summary again, with or without check boxes.
    ''' </summary>
    Private Sub mfrmViewer_ReloadWorkflow(ByVal sender As Object, ByVal e As System.EventArgs) Handles mfrmViewer.ReloadWorkflow
        Me.mfrmViewer.WorkflowText = Me.TaskAssistant1.TransformWorkflow(Me.msViewedWorkflow, Me.mfrmViewer.ShowCheckboxes)
    End Sub

    ''' <summary>
    ''' What ArcMap does when a map document opens: load the workflows associated with it.
    ''' </summary>
    Private Sub mnuOpenMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenMap.Click
        If Me.dlgOpenMap.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Me.TaskAssistant1.AutoLoadWorkflows(Me.dlgOpenMap.FileName, True)
        End If
    End Sub

#End Region

End Class
