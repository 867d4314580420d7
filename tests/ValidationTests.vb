''' <summary>
''' Validation of a workflow against the open map (a map description loaded into
''' StepConfiguration), the validation list, and the four fixes made through it.
''' </summary>
Public Class ValidationTests
    Implements IDisposable

    ''' <summary>
    ''' The host opened by the current test. Open sets it, and Dispose closes it. xUnit makes a new
    ''' instance of the class for each fact, so a host never carries over between tests.
    ''' </summary>
    Private mHost As TestHost

    Public Sub New()
        ' Runs before every fact. It loads the map description into the shared
        ' StepConfiguration.Instance, which is what the data frames, layers, subtypes and
        ' templates are checked against. The pickers in the fix dialogs list its contents, for
        ' example the data frames "Layers,Overview".
        StepConfiguration.Instance.LoadMapDescription(TestHost.DataFile("ValidationMap.xml"))
    End Sub

    Private Function Open(ByVal sFile As String, ByVal bEditTemplates As Boolean) As TestHost
        mHost = New TestHost(TaskAssistant.enumTAMode.modeDesign)
        ' Set before OpenWorkflow, so the host already answers UsingEditTemplates with this value
        ' when the workflow loads. Only the template test passes True.
        mHost.EditTemplates = bEditTemplates
        mHost.TA.OpenWorkflow(TestHost.DataFile(sFile))
        Return mHost
    End Function

    ''' <summary>
    ''' The types of the step's findings, comma-separated.
    ''' </summary>
    Private Function Findings(ByVal sName As String) As String
        ' Gives "" for a step with no findings and "a,b" for two. StepOf fails with a null
        ' reference if no node has that text, because NodeOf then returns Nothing.
        Return String.Join(",", mHost.StepOf(sName).ValidationItems.Cast(Of ValidationItem)().Select(Function(v) v.ValidationType.ToString()))
    End Function

    ''' <summary>
    ''' Selects the step's first finding in the validation list and clicks Fix; answer handles the
    ''' fix dialog that opens.
    ''' </summary>
    Private Sub Fix(ByVal sName As String, ByVal answer As Func(Of Form, DialogResult?))
        ' The list is the control's private form, reached through reflection. SelectStep picks the
        ' step's first finding, so Fix acts on that finding only.
        Dim frm As frmValidate = mHost.ValidationList()
        frm.SelectStep(mHost.StepOf(sName))
        ' The answerer must exist before the click. The fix dialog is modal, so the raised click
        ' returns only after the dialog closes. The answerer's timer keeps ticking inside that
        ' modal loop.
        Using pAnswerer As New DialogAnswerer(answer)
            ' A click on the toolbar's Fix button (Mono's PerformClick doesn't raise ItemClicked).
            TestHost.Raise(frm.tbarValidate, "OnItemClicked", New ToolStripItemClickedEventArgs(frm.tbtnFixItem))
            ' Exactly one dialog must have opened. A second one, such as a MsgBox after the fix,
            ' fails the test.
            Assert.Single(pAnswerer.Seen)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Guards a fact that never called Open.
        If mHost Is Nothing Then Exit Sub
        Dim frm As frmValidate = mHost.ValidationList()
        ' The validation list is a separate form from the host, so it is disposed on its own.
        If frm IsNot Nothing Then frm.Dispose()
        mHost.Dispose()
    End Sub

    <Fact>
    Public Sub ValidateNodes_ReportsEachFaultWithItsType()
        Open("ValidationBad.xml", False)
        ' No answerer is active here, so ValidateNodes must not open any modal dialog when
        ' findings exist. One would block the test, as it does for a valid workflow. The list is
        ' shown modeless instead.
        mHost.TA.ValidateNodes()

        Assert.Equal("badDataFrame", Findings("Zoom to overview"))
        Assert.Equal("badLayer", Findings("Show layers"))
        ' GetErrorItem names what is missing: the layer Rivers, which the map description lacks.
        Assert.Equal("Rivers", mHost.StepOf("Show layers").ValidationItems(0).GetErrorItem)
        Assert.Equal("badTargetLayer", Findings("Set target"))
        Assert.Equal("badTargetLayer", Findings("Set target subtype"))
        Assert.Equal("BadDesignDescription", Findings("No description"))
        Assert.Equal("BadDesignConfig", Findings("Nothing to do"))
        Assert.Equal("BadDesignParentConfig", Findings("Parent with layers"))
        Assert.Equal("", Findings("Child"))
        Assert.Equal("", Findings("Map checks"))
        ' Read-only lines about its unsupported template are neither findings nor child steps.
        Assert.Equal("", Findings("Draw with a template"))
        Assert.True(mHost.StepOf("Draw with a template").TreeNode.Nodes.Count > 0)

        Dim frm As frmValidate = mHost.ValidationList()
        Assert.True(frm.Visible)
        ' Four errors (badDataFrame, badLayer, and badTargetLayer twice) and three warnings (the
        ' three BadDesign findings). These match the findings asserted above.
        Assert.Equal(4, frm.ErrorCount)
        Assert.Equal(3, frm.WarningCount)
        Assert.Contains("Show layers", frm.tvwStepItems.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

        ' Closing the list resets the workflow, which forgets every finding.
        frm.btnClose.PerformClick()
        Assert.False(frm.Visible)
        Assert.All(mHost.TA.Steps.Cast(Of StepInfo)(), Sub(s) Assert.Equal(0, s.ValidationItems.Count))
    End Sub

    <Fact>
    Public Sub ValidateNodes_ValidWorkflowGivesNoItems()
        Open("ValidationGood.xml", False)
        ' A valid workflow produces exactly one message box, closed here with OK. The list stays
        ' hidden.
        Using pAnswerer As New DialogAnswerer(DialogResult.OK)
            mHost.TA.ValidateNodes()
            Assert.Single(pAnswerer.Seen)
        End Using

        For Each pStep As StepInfo In mHost.TA.Steps
            Assert.Equal(0, pStep.ValidationItems.Count)
        Next
        Assert.False(mHost.ValidationList().Visible)

        ' A node the host added with no step, out of sight (it can't be drawn), can't be validated:
        ' that is said, not "no errors".
        mHost.TA.TreeView.Nodes(0).Collapse()
        ' The added node has no StepInfo in its Tag, so ValidateNodes cannot check it.
        mHost.TA.TreeView.Nodes(0).Nodes.Add("Not a step")
        Using pAnswerer As New DialogAnswerer(DialogResult.OK)
            mHost.TA.ValidateNodes()
            ' The one message shown must not be the usual workflow-validation text.
            Assert.DoesNotContain(Esri.Apf.Apps.TaskAssistantSDK.My.Resources.Resources.sWorkflowValidation, Assert.Single(pAnswerer.Seen))
        End Using
        ' Other tests' style changes reach this control through the shared style manager.
        mHost.NodeOf("Not a step").Remove()
    End Sub

    <Fact>
    Public Sub FixDataFrame_ListsDataFramesAndSetsTheChosenOne()
        Open("ValidationBad.xml", False)
        mHost.TA.ValidateNodes()
        Dim sListed As String = ""

        ' The lambda runs on a timer tick while the dialog is open. It records the listed choices
        ' in sListed, picks one, and closes the dialog with its own OK button. It returns Nothing,
        ' so the answerer sets no DialogResult of its own.
        Fix("Zoom to overview", Function(f)
                                    Dim dlg As frmFixDataframe = f
                                    sListed = String.Join(",", dlg.cmbDataFrames.Items.Cast(Of String)())
                                    dlg.cmbDataFrames.SelectedItem = "Overview"
                                    dlg.btnOk.PerformClick()
                                    Return Nothing
                                End Function)

        Assert.Equal("Layers,Overview", sListed)
        Assert.Equal("Overview", mHost.StepOf("Zoom to overview").DataFrame)
        ' Validating again proves the fix took effect: the step now has no findings.
        mHost.TA.ValidateNodes()
        Assert.Equal("", Findings("Zoom to overview"))
    End Sub

    <Fact>
    Public Sub FixLayer_ListsLayersAndReplacesTheMissingOne()
        Open("ValidationBad.xml", False)
        mHost.TA.ValidateNodes()
        Dim sListed As String = ""

        Fix("Show layers", Function(f)
                               Dim dlg As frmFixLayer = f
                               sListed = String.Join(",", dlg.cmbLayers.Items.Cast(Of String)())
                               dlg.cmbLayers.SelectedItem = "Parcels"
                               dlg.btnOk.PerformClick()
                               Return Nothing
                           End Function)

        Assert.Equal("Parcels,Roads", sListed)
        ' Rivers is gone from the step's layers, and Parcels now follows Roads.
        Assert.Equal("Roads,Parcels", String.Join(",", mHost.StepOf("Show layers").LayerInfo.Cast(Of LayerInfo)().Select(Function(l) l.Name)))
        mHost.TA.ValidateNodes()
        Assert.Equal("", Findings("Show layers"))
    End Sub

    <Fact>
    Public Sub FixTargetLayer_PicksLayerAndSubtypeFromThePicker()
        Open("ValidationBad.xml", False)
        mHost.TA.ValidateNodes()
        Dim sListed As String = ""
        Dim sPicked As String = ""

        Fix("Set target", Function(f)
                              Dim dlg As frmFixTargetLayer = f
                              Dim tvw As TreeView = dlg.ctlTargetLayer.tvwLayers
                              sListed = String.Join(",", tvw.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text & "(" & String.Join(" ", n.Nodes.Cast(Of TreeNode)().Select(Function(c) c.Text)) & ")"))
                              ' A click on the Paved subtype of Roads.
                              Dim pArgs As New TreeNodeMouseClickEventArgs(tvw.Nodes(1).Nodes(0), MouseButtons.Left, 1, 0, 0)
                              ' OnNodeMouseClick is protected, so it is invoked through reflection
                              ' on TreeView, as a real left click would reach it. Node (1)(0) is
                              ' Roads → Paved, per the listing "Parcels(),Roads(Paved Gravel)".
                              GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tvw, New Object() {pArgs})
                              sPicked = dlg.edtTargetLayer.Text
                              dlg.btnOk.PerformClick()
                              Return Nothing
                          End Function)

        Assert.Equal("Parcels(),Roads(Paved Gravel)", sListed)
        Assert.Equal("Roads,Paved", sPicked)
        Dim pTarget As TargetLayerItem = mHost.StepOf("Set target").TargetLayer
        ' The chosen layer and subtype are stored along with the data frame, Layers, in which the
        ' layer was found.
        Assert.Equal("Roads|Paved|Layers", pTarget.LayerName & "|" & pTarget.TargetLayerSubtype & "|" & pTarget.DataFrameName)
        mHost.TA.ValidateNodes()
        Assert.Equal("", Findings("Set target"))
    End Sub

    <Fact>
    Public Sub FixTemplate_ChecksTemplatesAndPicksOneOfTheLayersTemplates()
        Open("ValidationTemplates.xml", True)
        mHost.TA.ValidateNodes()
        Assert.Equal("badTemplate", Findings("Draw dirt road"))
        Assert.Equal("", Findings("Draw paved road"))
        Dim sListed As String = ""

        Fix("Draw dirt road", Function(f)
                                  Dim dlg As frmFixTemplate = f
                                  Dim tvw As TreeView = dlg.ctrlTemplates.tvwTemplates
                                  sListed = String.Join(",", tvw.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text & "(" & String.Join(" ", n.Nodes.Cast(Of TreeNode)().Select(Function(c) c.Text)) & ")"))
                                  ' Node (1)(1) is Roads → Gravel road. Selecting it is enough
                                  ' here; no click event is raised.
                                  tvw.SelectedNode = tvw.Nodes(1).Nodes(1)
                                  dlg.btnOk.PerformClick()
                                  Return Nothing
                              End Function)

        Assert.Equal("Parcels(Parcel),Roads(Paved road Gravel road)", sListed)
        Assert.Equal("Roads|Gravel road", mHost.StepOf("Draw dirt road").TemplateItem.LayerName & "|" & mHost.StepOf("Draw dirt road").TemplateItem.TemplateName)
        ' Every step is valid now: the control says so in a message box.
        Using New DialogAnswerer(DialogResult.OK)
            ' The answerer closes the "every step is valid" message box, which would otherwise
            ' block.
            mHost.TA.ValidateNodes()
        End Using
        Assert.Equal("", Findings("Draw dirt road"))
    End Sub

    <Fact>
    Public Sub Revalidate_WithNothingFound_GivesTheTreeItsImagesBack()
        Open("ValidationGood.xml", False)
        Dim pStep As StepInfo = mHost.StepOf("Set layers")
        ' "Nowhere" is not a data frame of the map, so validation yields a finding. While the list
        ' shows, the tree has no ImageList.
        pStep.DataFrame = "Nowhere"
        mHost.TA.ValidateNodes()
        Assert.Null(mHost.TA.TreeView.ImageList)
        ' The test expects the lower-case "layers" to pass validation, since the list closes after
        ' Revalidate.
        pStep.DataFrame = "layers"
        Dim frm As frmValidate = mHost.ValidationList()
        Using New DialogAnswerer(DialogResult.OK)
            ' Revalidate finds nothing, so the list closes. The answerer takes the message box
            ' that follows, and the tree gets its images back.
            TestHost.Raise(frm.tbarValidate, "OnItemClicked", New ToolStripItemClickedEventArgs(frm.tbtnRevalidate))
        End Using
        Assert.False(frm.Visible)
        Assert.NotNull(mHost.TA.TreeView.ImageList)
    End Sub

End Class
