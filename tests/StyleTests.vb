' Tests step styles at three levels: style files written and read by ReadWriteStepInfoStyle, a
' StyleManager and its ImageList, and the frmStyleManager dialog along with workflows opened in a
' TestHost. Every test image is a 16-pixel square of one colour, so a test can tell which image an
' index points to by reading the centre pixel. Tests that use the shared
' StepConfiguration.Instance.StyleManager give their styles Guid-based names. In Finally they
' remove those styles, reset the session lists and delete their temporary folders.
Imports System.Drawing
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' Step styles: style files, the StyleManager's merge rules and image indices, the Style Manager
''' dialog, and styles travelling with a workflow.
''' </summary>
Public Class StyleTests

    ''' <summary>
    ''' A 16 by 16 bitmap filled with one colour; tests read pixel (8, 8) to tell which one it is.
    ''' </summary>
    Private Shared Function Square(ByVal c As Color) As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(c)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' A unique temporary path. The extension is given without its dot.
    ''' </summary>
    Private Shared Function TempFile(ByVal sExt As String) As String
        Return Path.Combine(Path.GetTempPath(), "StyleTests-" & Guid.NewGuid().ToString("N") & "." & sExt)
    End Function

    ''' <summary>
    ''' The Guid suffix keeps these names from clashing with the user's own styles or with other
    ''' tests' styles in the shared manager.
    ''' </summary>
    Private Shared Function UniqueName() As String
        Return "Custom " & Guid.NewGuid().ToString("N")
    End Function

    ''' <summary>
    ''' A style whose only image is the default one, with a font colour of the same colour, so
    ''' either can show which style a node has.
    ''' </summary>
    Private Shared Function MakeStyle(ByVal sName As String, ByVal c As Color) As StepInfoStyle
        Dim pStyle As StepInfoStyle = ReadWriteStepInfoStyle.MakeStyle(sName, False, Square(c), Nothing, Nothing)
        pStyle.FontColor = c
        Return pStyle
    End Function

    ''' <summary>
    ''' Writes the styles to sFile in argument order, through a StepInfoStyleList.
    ''' </summary>
    Private Shared Sub WriteStyleFile(ByVal sFile As String, ByVal ParamArray styles() As StepInfoStyle)
        Dim pList As New StepInfoStyleList()
        For Each pStyle As StepInfoStyle In styles
            pList.Add(pStyle)
        Next
        ReadWriteStepInfoStyle.ExportStylesToFile(pList, sFile)
    End Sub

    <Fact>
    Public Sub StyleFileKeepsNamesImagesColoursAndFontStyles()
        Dim sFile As String = TempFile("style")
        ' Full has two images from MakeStyle, a state image set afterwards, an explicit ARGB font
        ' colour and a combined font style. Plain has a name with & and < and nothing else.
        Dim pFull As StepInfoStyle = ReadWriteStepInfoStyle.MakeStyle("Full", False, Square(Color.Red), Square(Color.Green), Nothing)
        pFull.StateImage(StepInfoStyle.enumStyleImage.InvalidEvaluatedImage) = Square(Color.Blue)
        pFull.FontColor = Color.FromArgb(255, 10, 20, 30)
        pFull.FontStyle = FontStyle.Bold Or FontStyle.Italic
        Dim pPlain As New StepInfoStyle("Plain & <simple>", False)
        Try
            WriteStyleFile(sFile, pFull, pPlain)
            Dim pRead As IList = ReadWriteStepInfoStyle.ReadStylesFromFile(sFile)

            ' Styles come back in write order: index 0 is Full and index 1 is Plain.
            Assert.Equal(2, pRead.Count)
            Assert.True(pFull.IsIdentical(CType(pRead(0), StepInfoStyle)))
            Assert.True(pPlain.IsIdentical(CType(pRead(1), StepInfoStyle)))
            ' No colour stays no colour (the tree's), not transparent black.
            Assert.True(CType(pRead(1), StepInfoStyle).FontColor.IsEmpty)
            ' An image that was never set is still Nothing after reading.
            Assert.Null(CType(pRead(0), StepInfoStyle).StateImage(StepInfoStyle.enumStyleImage.SelectedImage))
        Finally
            File.Delete(sFile)
        End Try
    End Sub

    <Fact>
    Public Sub IsIdenticalNoticesEachDifference()
        Dim pStyle As StepInfoStyle = MakeStyle("A", Color.Red)
        Assert.True(pStyle.IsIdentical(MakeStyle("A", Color.Red)))

        ' Each case starts from a fresh style equal to pStyle and changes only one thing.
        Assert.False(pStyle.IsIdentical(MakeStyle("B", Color.Red)))
        Dim pOther As StepInfoStyle = MakeStyle("A", Color.Red)
        pOther.FontStyle = FontStyle.Bold
        Assert.False(pStyle.IsIdentical(pOther))
        pOther = MakeStyle("A", Color.Red)
        pOther.FontColor = Color.Blue
        Assert.False(pStyle.IsIdentical(pOther))
        pOther = MakeStyle("A", Color.Red)
        ' The two styles hold distinct bitmaps yet compare equal above, so a single changed pixel
        ' shows that images are compared by content.
        CType(pOther.DefaultImage, Bitmap).SetPixel(3, 3, Color.Black)
        Assert.False(pStyle.IsIdentical(pOther))
        pOther = MakeStyle("A", Color.Red)
        pOther.StateImage(StepInfoStyle.enumStyleImage.OpenImage) = Square(Color.Red)
        Assert.False(pStyle.IsIdentical(pOther))
        ' An unset colour differs from black.
        pOther = MakeStyle("A", Color.Red)
        pOther.FontColor = Color.Empty
        Dim pBlack As StepInfoStyle = MakeStyle("A", Color.Red)
        ' FromArgb(0) is black with zero alpha.
        pBlack.FontColor = Color.FromArgb(0)
        Assert.False(pOther.IsIdentical(pBlack))
    End Sub

    <Fact>
    Public Sub ImageIndecesPointIntoTheImageListAndStayPut()
        ' A manager of its own, separate from the shared one.
        Dim pManager As New StyleManager()
        Dim imgRed As Bitmap = Square(Color.Red)
        ' imgRed is passed as both the first and the third image, and green as the second.
        Dim pStyle As StepInfoStyle = ReadWriteStepInfoStyle.MakeStyle(UniqueName(), False, imgRed, Square(Color.Green), imgRed)
        pManager.Add(pStyle, True)

        ' The bitmap passed twice gets one index, shared by default and selected. The open image
        ' gets its own index, showing green, and the executed image, never given, stays at -1.
        Assert.Equal(pStyle.ImageIndex, pStyle.SelectedImageIndex)
        Assert.NotEqual(pStyle.ImageIndex, pStyle.OpenImageIndex)
        Assert.Equal(-1, pStyle.ExecutedImageIndex)
        Assert.Equal(Color.Green.ToArgb(), CType(pManager.ImageList.Images(pStyle.OpenImageIndex), Bitmap).GetPixel(8, 8).ToArgb())

        ' Replacing the default image and rebuilding the indices appends the new image at the end
        ' of the list. The open image keeps its slot.
        Dim iOpen As Integer = pStyle.OpenImageIndex
        pStyle.StateImage(StepInfoStyle.enumStyleImage.DefaultImage) = Square(Color.Blue)
        pManager.UpdateAllStyleImageIndeces()
        Assert.Equal(iOpen, pStyle.OpenImageIndex)
        Assert.Equal(pManager.ImageList.Images.Count - 1, pStyle.ImageIndex)
        Assert.Equal(Color.Blue.ToArgb(), CType(pManager.ImageList.Images(pStyle.ImageIndex), Bitmap).GetPixel(8, 8).ToArgb())
    End Sub

    <Fact>
    Public Sub DialogAddsChangesAndRemovesACustomStyle()
        Dim pManager As New StyleManager()
        Dim iUpdates As Integer = 0
        ' The test counts StylesUpdated events across the dialog's actions.
        AddHandler pManager.StylesUpdated, Sub(s, e) iUpdates += 1
        Dim sName As String = UniqueName()
        Dim sImage As String = TempFile("png")
        ' A magenta PNG on disk for SetStyleImage to load.
        Square(Color.Magenta).Save(sImage, Imaging.ImageFormat.Png)
        Try
            Using frm As New frmStyleManager(pManager)
                frm.Show()
                frm.txtName.Text = sName
                ' Add creates a style named from txtName and selects it in the list.
                frm.btnAdd.PerformClick()
                Dim pStyle As StepInfoStyle = pManager.FindStyle(sName)
                Assert.NotNull(pStyle)
                Assert.Equal(sName, CStr(frm.lstStyles.SelectedItem))

                frm.chkBold.Checked = True
                ' The bold setting and the new image go to the selected style and are written to
                ' CustomStylesFile right away. The saved copy must therefore be identical, and
                ' SavedStyles lists the name once.
                frm.SetStyleImage(pStyle, sImage)
                Assert.Equal(FontStyle.Bold, pStyle.FontStyle)
                Assert.Equal(Color.Magenta.ToArgb(), CType(pManager.ImageList.Images(pStyle.ImageIndex), Bitmap).GetPixel(8, 8).ToArgb())
                Dim pSaved As StepInfoStyle = ReadWriteStepInfoStyle.ReadStylesFromFile(StyleManager.CustomStylesFile).Cast(Of StepInfoStyle)().First(Function(p) p.Name = sName)
                Assert.True(pStyle.IsIdentical(pSaved))
                Assert.Equal(New String() {sName}, pManager.SavedStyles.Cast(Of String)().ToArray())

                ' Remove takes the style out of the manager and the file and records its name in
                ' RemovedStyles.
                frm.btnRemove.PerformClick()
                Assert.Null(pManager.FindStyle(sName))
                Assert.Equal(New String() {sName}, pManager.RemovedStyles.Cast(Of String)().ToArray())
                Assert.DoesNotContain(ReadWriteStepInfoStyle.ReadStylesFromFile(StyleManager.CustomStylesFile).Cast(Of StepInfoStyle)(), Function(p) p.Name = sName)
                ' Four StylesUpdated events are expected from these dialog actions.
                Assert.Equal(4, iUpdates)
            End Using
        Finally
            File.Delete(sImage)
        End Try
    End Sub

#Region "With the control"

    ''' <summary>
    ''' A copy of TwoRoots.xml in a folder of its own, the step of the given name styled with the
    ''' given style name; returns the copy's path.
    ''' </summary>
    Private Shared Function WorkflowCopy(ByVal sStepName As String, ByVal sStyleName As String) As String
        ' Each copy gets a folder of its own, so the style file written beside it cannot meet
        ' another test's file.
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "StyleTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sDir)
        Dim sFile As String = Path.Combine(sDir, "Flow.xml")
        Dim sXml As String = File.ReadAllText(TestHost.DataFile("TwoRoots.xml"))
        ' Inserts a style element right after each name element with exactly this text. With
        ' Nothing the copy is left unstyled.
        If sStepName IsNot Nothing Then
            sXml = sXml.Replace("<name>" & sStepName & "</name>", "<name>" & sStepName & "</name><style>" & sStyleName & "</style>")
        End If
        File.WriteAllText(sFile, sXml)
        Return sFile
    End Function

    ''' <summary>
    ''' The style file beside a workflow copy has the same folder and the base name Flow.
    ''' </summary>
    Private Shared Function StyleFileBeside(ByVal sWorkflow As String) As String
        Return Path.Combine(Path.GetDirectoryName(sWorkflow), "Flow." & StyleManager.TaskManagerStyleExt)
    End Function

    <Fact>
    Public Sub CustomStyleSavedWithAWorkflowComesBackWhenItIsOpened()
        Dim pManager As StyleManager = StepConfiguration.Instance.StyleManager
        Dim sName As String = UniqueName()
        Dim sFile As String = WorkflowCopy(Nothing, Nothing)
        Try
            Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.OK)
                host.TA.OpenWorkflow(sFile)
                ' The style goes into the user's store first, so it can be given to a step and
                ' written out with the workflow.
                pManager.SaveStyle(MakeStyle(sName, Color.Red))
                Dim pStep As StepInfo = host.StepOf("Edit boundaries")
                pStep.NodeStyle = pManager.FindStyle(sName)
                ' Saving the workflow writes the styles it uses to the file beside it.
                host.TA.SaveWorkflow(sFile)

                Assert.Contains(ReadWriteStepInfoStyle.ReadStylesFromFile(StyleFileBeside(sFile)).Cast(Of StepInfoStyle)(), Function(p) p.Name = sName)
            End Using
            ' Opened where the user's styles don't have it.
            pManager.RemoveStyle(pManager.FindStyle(sName))
            pManager.ResetSessionStyleLists()
            Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly), answerer As New DialogAnswerer(DialogResult.OK)
                host.TA.OpenWorkflow(sFile)
                Dim pStep As StepInfo = host.StepOf("Edit boundaries")
                ' The style is taken from the file beside the workflow and shows on the node: its
                ' colour as the fore colour and its image index.
                Assert.Equal(sName, pStep.NodeStyle.Name)
                Assert.Equal(Color.Red.ToArgb(), pStep.TreeNode.ForeColor.ToArgb())
                Assert.Equal(pStep.NodeStyle.ImageIndex, pStep.TreeNode.ImageIndex)
            End Using
        Finally
            If pManager.FindStyle(sName) IsNot Nothing Then pManager.RemoveStyle(pManager.FindStyle(sName))
            pManager.ResetSessionStyleLists()
            Directory.Delete(Path.GetDirectoryName(sFile), True)
        End Try
    End Sub

    ''' <summary>
    ''' The example host's Step style item: the style it gives the selected step shows on it, and
    ''' UpdateStep marks the workflow changed, so Close All asks to save and Yes writes the style
    ''' into the style file beside the workflow.
    ''' </summary>
    <Fact>
    Public Sub StyleGivenByTheHostShowsOnTheStepAndIsSavedWhenTheWorkflowCloses()
        Dim pManager As StyleManager = StepConfiguration.Instance.StyleManager
        Dim sName As String = UniqueName()
        ' Saved before opening, so the style can be found by name.
        pManager.SaveStyle(MakeStyle(sName, Color.Red))
        Dim sFile As String = WorkflowCopy(Nothing, Nothing)
        Try
            ' Yes answers the save question that Close All asks for the changed workflow.
            Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.Yes)
                host.TA.OpenWorkflow(sFile)
                host.TA.SelectedStep = host.StepOf("Edit boundaries")

                ' As frmExample's mnuStyle_Click does.
                Dim pStep As StepInfo = host.TA.SelectedStep
                pStep.NodeStyle = pManager.FindStyle(sName)
                host.TA.UpdateStep(pStep)
                Assert.Equal(Color.Red.ToArgb(), pStep.TreeNode.ForeColor.ToArgb())

                host.TA.mnuCloseAllWorkflows.PerformClick()

                ' Close All has emptied the tree and written the style file.
                Assert.Equal(0, host.TA.TreeView.Nodes.Count)
                Assert.True(File.Exists(StyleFileBeside(sFile)))
                Assert.Contains(ReadWriteStepInfoStyle.ReadStylesFromFile(StyleFileBeside(sFile)).Cast(Of StepInfoStyle)(), Function(p) p.Name = sName)
            End Using
        Finally
            If pManager.FindStyle(sName) IsNot Nothing Then pManager.RemoveStyle(pManager.FindStyle(sName))
            pManager.ResetSessionStyleLists()
            Directory.Delete(Path.GetDirectoryName(sFile), True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens, in design mode, a workflow whose style file has the user's style sName in blue
    ''' (the user's is red) and a new style sNew, answering frmOverwriteStyles with the given
    ''' choice. Returns the tree's text; iAsked counts the frmOverwriteStyles shown.
    ''' </summary>
    Private Shared Function OpenWithStyleConflict(ByVal sName As String, ByVal sNew As String, ByVal bNewOnly As Boolean, ByVal eAnswer As DialogResult, ByRef iAsked As Integer) As String
        ' The copy gives Edit boundaries the style sName. Its style file holds sName in blue,
        ' which differs from the user's red, and sNew, which the user doesn't have.
        Dim sFile As String = WorkflowCopy("Edit boundaries", sName)
        Dim iCount As Integer = 0
        Try
            WriteStyleFile(StyleFileBeside(sFile), MakeStyle(sName, Color.Blue), MakeStyle(sNew, Color.Green))
            Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
                ' Only frmOverwriteStyles is counted and answered with eAnswer; for add-new-only,
                ' radNewStyles is checked first. Every other dialog gets OK.
                Using answerer As New DialogAnswerer(Function(f)
                                                         If TypeOf f Is frmOverwriteStyles Then
                                                             iCount += 1
                                                             If bNewOnly Then CType(f.Controls.Find("radNewStyles", True)(0), RadioButton).Checked = True
                                                             Return eAnswer
                                                         End If
                                                         Return DialogResult.OK
                                                     End Function)
                    host.TA.OpenWorkflow(sFile)
                End Using
                iAsked = iCount
                Return host.TreeText()
            End Using
        Finally
            ' Each call deletes its own copy and folder, so the test can call this three times,
            ' each time on a fresh file.
            Directory.Delete(Path.GetDirectoryName(sFile), True)
        End Try
    End Function

    <Fact>
    Public Sub StyleFileThatDiffersAsksWhetherToOverwrite()
        Dim pManager As StyleManager = StepConfiguration.Instance.StyleManager
        Dim sName As String = UniqueName()
        Dim sNew As String = UniqueName()
        Dim iAsked As Integer
        pManager.SaveStyle(MakeStyle(sName, Color.Red))
        Try
            ' Cancel: nothing is opened and the styles stay as they were.
            Assert.DoesNotContain("Edit boundaries", OpenWithStyleConflict(sName, sNew, False, DialogResult.Cancel, iAsked))
            ' Each open asks exactly once.
            Assert.Equal(1, iAsked)
            Assert.Equal(Color.Red.ToArgb(), pManager.FindStyle(sName).FontColor.ToArgb())
            Assert.Null(pManager.FindStyle(sNew))

            ' Add new only: the user's style is kept, the new one comes in and is saved.
            Assert.Contains("Edit boundaries", OpenWithStyleConflict(sName, sNew, True, DialogResult.OK, iAsked))
            Assert.Equal(1, iAsked)
            Assert.Equal(Color.Red.ToArgb(), pManager.FindStyle(sName).FontColor.ToArgb())
            Assert.NotNull(pManager.FindStyle(sNew))
            Assert.Contains(ReadWriteStepInfoStyle.ReadStylesFromFile(StyleManager.CustomStylesFile).Cast(Of StepInfoStyle)(), Function(p) p.Name = sNew)

            ' Overwrite: the workflow's style replaces the user's.
            OpenWithStyleConflict(sName, sNew, False, DialogResult.OK, iAsked)
            ' The overwrite choice is asked once as well.
            Assert.Equal(1, iAsked)
            Assert.Equal(Color.Blue.ToArgb(), pManager.FindStyle(sName).FontColor.ToArgb())
        Finally
            ' Both names are removed if present, whichever open added them.
            For Each sStyle As String In New String() {sName, sNew}
                If pManager.FindStyle(sStyle) IsNot Nothing Then pManager.RemoveStyle(pManager.FindStyle(sStyle))
            Next
            pManager.ResetSessionStyleLists()
        End Try
    End Sub

    <Fact>
    Public Sub StyleManagerMenuOpensTheDialogAndItsChangesShowOnTheSteps()
        Dim pManager As StyleManager = StepConfiguration.Instance.StyleManager
        Dim sName As String = UniqueName()
        Dim sNew As String = UniqueName()
        pManager.SaveStyle(MakeStyle(sName, Color.Red))
        ' Reset after saving, so the session lists start empty before the dialog.
        pManager.ResetSessionStyleLists()
        Dim sFile As String = WorkflowCopy("Edit boundaries", sName)
        Try
            Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
                Using answerer As New DialogAnswerer(Function(f)
                                                         Dim frm As frmStyleManager = TryCast(f, frmStyleManager)
                                                         If frm IsNot Nothing Then
                                                             ' Inside the dialog: select sName, make it bold,
                                                             ' then add sNew.
                                                             frm.lstStyles.SelectedItem = sName
                                                             frm.chkBold.Checked = True
                                                             frm.txtName.Text = sNew
                                                             frm.btnAdd.PerformClick()
                                                         End If
                                                         Return DialogResult.OK
                                                     End Function)
                    host.TA.OpenWorkflow(sFile)
                    Dim pStep As StepInfo = host.StepOf("Edit boundaries")
                    ' Before the dialog the step shows its style in a regular font.
                    Assert.False(pStep.TreeNode.NodeFont.Bold)

                    host.TA.mnuStyleManager.PerformClick()

                    Assert.Contains(answerer.Seen, Function(s) s.StartsWith("Style Manager"))
                    ' Once the dialog closes, the bold change to sName shows on the step's node.
                    ' sNew exists, SavedStyles is still empty, and the last-used style path is the
                    ' style folder.
                    Assert.True(pStep.TreeNode.NodeFont.Bold)
                    Assert.NotNull(pManager.FindStyle(sNew))
                    Assert.Equal(0, pManager.SavedStyles.Count)
                    Assert.Equal(StyleManager.StepInfoStyleFolder, TaskAssistantControlGlobal.LastUsedStylePath)
                End Using
            End Using
        Finally
            For Each sStyle As String In New String() {sName, sNew}
                If pManager.FindStyle(sStyle) IsNot Nothing Then pManager.RemoveStyle(pManager.FindStyle(sStyle))
            Next
            pManager.ResetSessionStyleLists()
            Directory.Delete(Path.GetDirectoryName(sFile), True)
        End Try
    End Sub

    <Fact>
    Public Sub RemovingAStyleInTheDialogRestylesItsStepsWithTheDefaultStyle()
        Dim pManager As StyleManager = StepConfiguration.Instance.StyleManager
        Dim sName As String = UniqueName()
        pManager.SaveStyle(MakeStyle(sName, Color.Red))
        Dim sFile As String = WorkflowCopy(Nothing, Nothing)
        Try
            Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign), answerer As New DialogAnswerer(DialogResult.OK)
                host.TA.OpenWorkflow(sFile)
                Dim pLeaf As StepInfo = host.StepOf("Edit boundaries")
                Dim pParent As StepInfo = host.StepOf("Prepare map")
                ' Both a leaf and a parent step get the custom style, and RefreshStep redraws each
                ' one.
                For Each pStep As StepInfo In New StepInfo() {pLeaf, pParent}
                    pStep.NodeStyle = pManager.FindStyle(sName)
                    host.TA.RefreshStep(pStep)
                Next
                Assert.Equal(Color.Red.ToArgb(), pLeaf.TreeNode.ForeColor.ToArgb())

                ' Reset before the dialog, so its removal is the only change tracked.
                pManager.ResetSessionStyleLists()
                Using frm As New frmStyleManager(pManager)
                    frm.Show()
                    frm.lstStyles.SelectedItem = sName
                    frm.btnRemove.PerformClick()
                End Using

                ' Removing the style in the dialog restyles the steps that used it. The leaf falls
                ' back to TaskStyle and the parent to ParentStyle, and the node's image and colour
                ' change with them.
                Assert.Same(pManager.TaskStyle, pLeaf.NodeStyle)
                Assert.Same(pManager.ParentStyle, pParent.NodeStyle)
                Assert.Equal(pManager.TaskStyle.ImageIndex, pLeaf.TreeNode.ImageIndex)
                Assert.NotEqual(Color.Red.ToArgb(), pLeaf.TreeNode.ForeColor.ToArgb())
            End Using
        Finally
            If pManager.FindStyle(sName) IsNot Nothing Then pManager.RemoveStyle(pManager.FindStyle(sName))
            pManager.ResetSessionStyleLists()
            Directory.Delete(Path.GetDirectoryName(sFile), True)
        End Try
    End Sub

#End Region

End Class
