' Drives workflow-level jobs the way a host would: each test builds a TestHost in one mode, opens
' a workflow from the test data or the example files, then starts one job. Modal dialogs are
' answered by a DialogAnswerer whose callback reads the form's controls and clicks its buttons.
' Values seen inside the dialog are caught in locals and asserted only after its Using block ends.
' The transform test changes TAConfig's InstallDataPath and puts it back in Finally, so later
' tests see the old value.
Imports System.Text.RegularExpressions
Imports Esri.Apf.Windows

''' <summary>
''' The jobs that only a host starts, called as the example host calls them: workflow properties,
''' the summary for the viewer, validation, the palette and the example host's run of a selected step.
''' </summary>
Public Class HostJobsTests

    ''' <summary>
    ''' Every step of TwoRoots.xml in tree order, each parent before its children. The transform
    ''' test looks for these names in this order in the HTML, and uses their count, seven, as the
    ''' number of checkboxes expected.
    ''' </summary>
    Private Shared ReadOnly msTwoRootsSteps As String() = {"Edit parcels", "Prepare map", "Zoom to area of interest", _
        "Check layer visibility", "Edit boundaries", "Quality control", "Buffer edited parcels"}

    <Fact>
    Public Sub WorkflowProperties_ShowsTheWorkflow_AndOKHandsTheEditedAuthorToTheWorkflow()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            Dim sShown As String = ""
            ' The callback runs while the dialog is shown. It snapshots six values joined with '|'
            ' (Booleans become True or False) before changing the author and clicking OK, so the
            ' snapshot holds what the workflow supplied, not the edit.
            Using answerer As New DialogAnswerer(Function(f)
                                                     Dim frm As WorkflowProperties = DirectCast(f, WorkflowProperties)
                                                     sShown = String.Join("|", frm.txtTitle.Text, frm.txtAuthor.Text, frm.chkLogHistory.Checked, frm.txtAuthor.ReadOnly,
                                                                         frm.txtTitle.ReadOnly, frm.chkLockSteps.Enabled)
                                                     frm.txtAuthor.Text = "reviewer"
                                                     frm.btnOK.PerformClick()
                                                     Return Nothing
                                                 End Function)
                host.TA.WorkflowProperties()
            End Using

            ' Expected in design mode: the title and author from the file, history logging on, an
            ' editable author, a read-only title and a disabled lock-steps box.
            Assert.Equal("Edit parcels|gis_designer|True|False|True|False", sShown)
            ' OK writes the edited author back, so it must appear in the serialized workflow.
            Assert.Contains("<Author>reviewer</Author>", host.TA.WorkflowXML)
        End Using
    End Sub

    <Fact>
    Public Sub WorkflowProperties_InExecuteOnlyMode_IsReadOnly_AndOKChangesNothing()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.DataFile("TwoRoots.xml"))
            Dim bReadOnly As Boolean
            Using answerer As New DialogAnswerer(Function(f)
                                                     Dim frm As WorkflowProperties = DirectCast(f, WorkflowProperties)
                                                     ' Both conditions must hold: a read-only author and
                                                     ' a disabled lock-steps box.
                                                     bReadOnly = frm.txtAuthor.ReadOnly AndAlso Not frm.chkLockSteps.Enabled
                                                     frm.txtAuthor.Text = "reviewer"
                                                     frm.btnOK.PerformClick()
                                                     Return Nothing
                                                 End Function)
                host.TA.WorkflowProperties()
            End Using

            Assert.True(bReadOnly)
            ' The author typed in the dialog is discarded, and the workflow keeps the value read
            ' from the file.
            Assert.Equal("gis_designer", host.TA.WorkflowItem.Author)
        End Using
    End Sub

    <Fact>
    Public Sub ValidateNodes_ListsTheStepsThatDontFitTheHostsMap_ButNotInViewOnlyMode()
        ' The example's map description and workflow, copied here by the reference to the example.
        StepConfiguration.Instance.LoadMapDescription(TestHost.ExampleFile("SampleMap.xml"))
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            host.TA.OpenWorkflow(TestHost.ExampleFile("SampleWorkflow.xml"))

            ' In execute-only mode validation opens a frmValidate that lists the steps not fitting
            ' the loaded map description.
            host.TA.ValidateNodes()

            Assert.True(host.TA.ValidatingSteps)
            ' Single with a Visible predicate fails if no visible validate form is open, or more
            ' than one.
            Dim frm As frmValidate = Application.OpenForms.OfType(Of frmValidate)().Single(Function(f) f.Visible)
            ' Only top-level nodes are compared, and for the example workflow exactly one step is
            ' expected.
            Assert.Equal({"Edit fire hydrants"}, frm.tvwStepItems.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
            host.TA.ResetNodes()
        End Using

        ' View-only mode is expected to skip validation altogether.
        Using host As New TestHost(TaskAssistant.enumTAMode.modeViewOnly)
            host.TA.OpenWorkflow(TestHost.ExampleFile("SampleWorkflow.xml"))
            host.TA.ValidateNodes()
            Assert.False(host.TA.ValidatingSteps)
        End Using
    End Sub

    <Fact>
    Public Sub TransformWorkflow_ListsEveryStepInTreeOrder_WithACheckBoxPerStepWhenAsked()
        ' Kept so the Finally block can restore the shared setting even if an assertion fails.
        Dim sOldDataPath As String = TAConfig.Instance.InstallDataPath
        ' The summary's XSLT files are copied beside the library, as the example host finds them.
        TAConfig.Instance.InstallDataPath = AppDomain.CurrentDomain.BaseDirectory
        Try
            Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
                Dim sFile As String = TestHost.DataFile("TwoRoots.xml")

                ' False asks for the summary without checkboxes.
                Dim sHtml As String = host.TA.TransformWorkflow(sFile, False)
                Dim iLast As Integer = -1
                For Each sName As String In msTwoRootsSteps
                    ' Searching from just past the previous match also checks order. For example,
                    ' if 'Prepare map' is found at 120, then 'Zoom to area of interest' must be
                    ' found at 121 or later. A missing name gives -1, which fails the comparison.
                    Dim iAt As Integer = sHtml.IndexOf(sName, iLast + 1, StringComparison.Ordinal)
                    Assert.True(iAt > iLast, sName & " missing or out of order")
                    iLast = iAt
                Next
                Assert.Equal(0, CountCheckBoxes(sHtml))

                ' With True there must be one checkbox per step, seven for TwoRoots.
                Assert.Equal(msTwoRootsSteps.Length, CountCheckBoxes(host.TA.TransformWorkflow(sFile, True)))
            End Using
        Finally
            TAConfig.Instance.InstallDataPath = sOldDataPath
        End Try
    End Sub

    <Fact>
    Public Sub PaletteItem_Click_RaisesPaletteItemClickedWithTheItem()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly)
            Dim pCmdItem As New ArcCommandItemConfig
            pCmdItem.msProgId = "esriArcMapUI.ZoomInTool"
            pCmdItem.msCaption = "Zoom In"
            pCmdItem.msMessage = "Zoom in on the map"
            pCmdItem.msParams = ""
            ' The test takes drop-down index 1 as the second item added, the geoprocessing one, so
            ' it relies on the palette keeping the order in which items were added.
            host.TA.AddItemToPalette(pCmdItem)
            Dim pGPItem As New GPItemConfig
            pGPItem.msName = "Analysis Tools;Buffer_analysis"
            pGPItem.msDisplayName = "Buffer"
            pGPItem.msDescription = "Buffer features by a distance"
            pGPItem.mToolType = GPItemConfig.GPToolType.enumTool
            host.TA.AddItemToPalette(pGPItem)

            Dim pClicked As New List(Of ArcGISToolStripMenuItem)
            ' The handler records the menu item carried in the event args. Assert.Same then
            ' requires that item to be the very drop-down item that was clicked.
            AddHandler host.TA.PaletteItemClicked, Sub(sender, e) pClicked.Add(e.ArcGISToolStripMenuItem)
            Dim pGPMenuItem As ToolStripItem = host.TA.tbtnPalette.DropDownItems(1)
            pGPMenuItem.PerformClick()

            Assert.Equal(1, pClicked.Count)
            Assert.Same(pGPMenuItem, pClicked(0))
        End Using
    End Sub

    <Fact>
    Public Sub ExampleHost_InExecuteMode_RunsTheSelectedStep_AndTheNextOneIsToBeEvaluated()
        ' The -execute argument starts the example form in execute mode on OrderedSteps.xml.
        Using frm As New TaskAssistantExample.frmExample({"-execute", TestHost.DataFile("OrderedSteps.xml")})
            ' The tree selects its first step when it gets the focus, so the example has run it.
            frm.Show()
            ' Lets the focus and selection events run, so the first step has been selected and run
            ' before anything is asserted.
            Application.DoEvents()
            Dim pTA As TaskAssistant = frm.TaskAssistant1
            ' The root's first two children; each node's Tag holds its StepInfo.
            Dim pSecond As StepInfo = pTA.TreeView.Nodes(0).Nodes(0).Tag
            Dim pThird As StepInfo = pTA.TreeView.Nodes(0).Nodes(1).Tag

            ' Selecting the later step first is out of order, so the host leaves it not executed.
            pTA.TreeView.SelectedNode = pThird.TreeNode
            Assert.Equal(StepInfo.enumStepStatus.enumNotExecuted, pThird.Status)
            ' Selecting this step runs it. Afterwards the next step is the one to evaluate, and
            ' the palette holds two items.
            pTA.TreeView.SelectedNode = pSecond.TreeNode

            Assert.Equal(StepInfo.enumStepStatus.enumStepExecuted, pSecond.Status)
            Assert.Equal(StepInfo.enumStepEvaluation.enumEvaluate, pThird.Evaluation)
            Assert.Equal(2, pTA.tbtnPalette.DropDownItems.Count)
            ' Selecting the root is expected to be refused, with a status message saying it can't
            ' run now.
            pTA.TreeView.SelectedNode = pTA.TreeView.Nodes(0)
            Assert.StartsWith("Can't run now", frm.lblStatus.Text)

            ' OpenWorkflow raises the selection again with IgnoreSelect set: the host runs no step.
            frm.lblStatus.Text = ""
            pTA.OpenWorkflow(TestHost.DataFile("OrderedSteps.xml"))
            Assert.Equal("", frm.lblStatus.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Counts input tags whose type attribute is checkbox, in either kind of quote, with any
    ''' spacing around '=' and in any case. For example, &lt;INPUT id=a TYPE = 'checkbox'&gt; counts
    ''' once. [^&gt;]* allows other attributes before type but stops at the end of the tag.
    ''' </summary>
    Private Shared Function CountCheckBoxes(ByVal sHtml As String) As Integer
        Return Regex.Matches(sHtml, "<input[^>]*type\s*=\s*[""']checkbox[""']", RegexOptions.IgnoreCase).Count
    End Function

End Class
