' Tests the association dialog and the validation list's Fix button through a real TaskAssistant.
' The constructor points XDG_CONFIG_HOME, the per-user configuration folder, at a fresh temp
' folder, saves the AutoLoadWorkflows setting and loads the validation map description. Dispose
' disposes the list and the host when a test created one, restores both settings and deletes the
' folder. ClickFix raises the Fix toolbar click under a DialogAnswerer and returns the dialog it
' saw, so each test can tell whether Fix opened one and which kind.
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' Mends in the dialogs' own code: the map extension's case in the associations, and the
''' validation list's Fix of a layer fixed twice and on findings the step no longer has.
''' </summary>
Public Class DialogMendsTests
    Implements IDisposable

    Private ReadOnly msOldConfigHome As String
    Private ReadOnly msHome As String
    Private ReadOnly mbOldAutoLoad As Boolean
    ''' <summary>
    ''' Set only by the validation tests; Dispose skips the form and host cleanup while it is
    ''' Nothing.
    ''' </summary>
    Private mHost As TestHost

    Public Sub New()
        msOldConfigHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        msHome = Path.Combine(Path.GetTempPath(), "mends-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(msHome)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", msHome)
        mbOldAutoLoad = TAConfig.Instance.AutoLoadWorkflows
        StepConfiguration.Instance.LoadMapDescription(TestHost.DataFile("ValidationMap.xml"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mHost IsNot Nothing Then
            ' The validation list form is disposed on its own before the host.
            mHost.ValidationList().Dispose()
            mHost.Dispose()
        End If
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", msOldConfigHome)
        TAConfig.Instance.AutoLoadWorkflows = mbOldAutoLoad
        ' A recursive delete removes whatever the test wrote under the temp home.
        Directory.Delete(msHome, True)
    End Sub

    ''' <summary>
    ''' Clicks the validation list's Fix button; answer handles the fix dialog that opens.
    ''' </summary>
    Private Function ClickFix(ByVal answer As Func(Of Form, DialogResult?)) As Form
        Dim frm As frmValidate = mHost.ValidationList()
        Dim dlgSeen As Form = Nothing
        ' Records the last form it is handed; if the click opens no dialog, dlgSeen stays Nothing
        ' and so does the result.
        Using pAnswerer As New DialogAnswerer(Function(f)
                                                  dlgSeen = f
                                                  Return answer(f)
                                              End Function)
            TestHost.Raise(frm.tbarValidate, "OnItemClicked", New ToolStripItemClickedEventArgs(frm.tbtnFixItem))
        End Using
        Return dlgSeen
    End Function

    Private Shared Function PickLayer(ByVal sLayer As String) As Func(Of Form, DialogResult?)
        ' Chooses the layer and presses OK on the dialog itself, so it returns Nothing instead of
        ' a result.
        Return Function(f)
                   Dim dlg As frmFixLayer = f
                   dlg.cmbLayers.SelectedItem = sLayer
                   dlg.btnOk.PerformClick()
                   Return Nothing
               End Function
    End Function

    <Fact>
    Public Sub Associate_MapWithUpperCaseExtension_AutoLoadsItsWorkflow()
        Dim sWorkflow As String = TestHost.DataFile("AssocParcels.xml")
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Using New DialogAnswerer(Function(f)
                                         ' Any other dialog is answered OK.
                                         If Not TypeOf f Is frmAssociate Then Return DialogResult.OK
                                         Dim ctl As ctlAssociate = DirectCast(f, frmAssociate).CtlAssociate1
                                         ' BeginInvoke queues the edits until the association
                                         ' dialog's message loop runs; returning Nothing leaves
                                         ' the dialog open until Close is pressed.
                                         f.BeginInvoke(Sub()
                                                           ' The extension is upper case, and the later
                                                           ' AutoLoadWorkflows call with the same name must
                                                           ' still find the association.
                                                           ctl.edtMXD.Text = "Site.MXD"
                                                           ctl.edtWorkflow.Text = sWorkflow
                                                           ctl.btnAssociate.PerformClick()
                                                           ctl.btnClose.PerformClick()
                                                       End Sub)
                                         Return Nothing
                                     End Function)
                host.TA.mnuAssociateWorkflow.PerformClick()
            End Using
        End Using
        ' Auto-loading is turned on only for the second host; Dispose restores the saved value.
        TAConfig.Instance.AutoLoadWorkflows = True
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly), answerer As New DialogAnswerer(DialogResult.OK)
            ' Opening the map path under the temp home loads the associated workflow as one root,
            ' with no dialog.
            Assert.True(host.TA.AutoLoadWorkflows(Path.Combine(msHome, "Site.MXD"), True))
            Assert.Equal(1, host.TA.TreeView.Nodes.Count)
            Assert.Empty(answerer.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ValidationList_LayerFixedTwice_LeavesTheFirstReplacement()
        mHost = New TestHost(TaskAssistant.enumTAMode.modeDesign)
        mHost.TA.OpenWorkflow(TestHost.DataFile("ValidationBad.xml"))
        mHost.TA.ValidateNodes()
        mHost.ValidationList().SelectStep(mHost.StepOf("Show layers"))
        ' The step starts with Roads,Rivers; this first fix replaces Rivers with Parcels.
        ClickFix(PickLayer("Parcels"))
        ' The list still shows the missing layer until the workflow is validated again.
        ClickFix(PickLayer("Roads"))

        ' The second pick, Roads, changes nothing, so the layers read Roads,Parcels.
        Assert.Equal("Roads,Parcels", String.Join(",", mHost.StepOf("Show layers").LayerInfo.Cast(Of LayerInfo)().Select(Function(l) l.Name)))
    End Sub

    <Fact>
    Public Sub ValidationList_StepChosenWithTheKeyboard_IsTheOneFixed()
        mHost = New TestHost(TaskAssistant.enumTAMode.modeDesign)
        mHost.TA.OpenWorkflow(TestHost.DataFile("ValidationBad.xml"))
        mHost.TA.ValidateNodes()
        Dim tvw As TreeView = mHost.ValidationList().tvwStepItems
        Dim nStep As TreeNode = tvw.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Show layers")
        ' The list starts on another step, so the keyboard selection is a real change.
        Assert.NotSame(nStep, tvw.SelectedNode.Parent)
        ' An arrow key selects the step as Windows reports it (Mono's TreeView gives no action).
        tvw.SelectedNode = nStep
        TestHost.Raise(tvw, "OnAfterSelect", New TreeViewEventArgs(nStep, TreeViewAction.ByKeyboard))

        ' Fix must open the layer dialog for the step chosen with the keyboard; Cancel closes it.
        Assert.IsType(Of frmFixLayer)(ClickFix(Function(f) DialogResult.Cancel))
    End Sub

    <Fact>
    Public Sub ValidationList_FixOfAStepResetSinceValidation_DoesNothing()
        mHost = New TestHost(TaskAssistant.enumTAMode.modeDesign)
        mHost.TA.OpenWorkflow(TestHost.DataFile("ValidationBad.xml"))
        mHost.TA.ValidateNodes()
        ' Reset Step on "Show layers" (run before) forgets its findings; the list still shows them.
        Dim pStep As StepInfo = mHost.StepOf("Show layers")
        ' The step is marked executed and right-clicked so the Reset Step menu item acts on it.
        pStep.Status = StepInfo.enumStepStatus.enumStepExecuted
        mHost.TA.TreeView.SelectedNode = pStep.TreeNode
        mHost.RightClick("Show layers")
        mHost.TA.mnuResetStep.PerformClick()
        Assert.Equal(0, pStep.ValidationItems.Count)
        mHost.ValidationList().SelectStep(pStep)

        ' Fix on a step with no findings opens no dialog and leaves its layers as they were.
        Assert.Null(ClickFix(Function(f) DialogResult.Cancel))
        Assert.Equal("Roads,Rivers", String.Join(",", pStep.LayerInfo.Cast(Of LayerInfo)().Select(Function(l) l.Name)))
    End Sub

End Class
