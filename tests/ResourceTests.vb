Imports System.Drawing
Imports System.Xml
Imports System.Text.RegularExpressions

''' <summary>
''' The jobs that rest on the library's resources: the print summary and the old-format upgrade
''' made by the XSLT files found under TAConfig.InstallDataPath, and the About box with its
''' embedded image.
''' </summary>
Public Class ResourceTests
    Implements IDisposable

    Private ReadOnly msOldDataPath As String

    Public Sub New()
        ' The data files are copied beside the built library; the tests run from another folder.
        msOldDataPath = TAConfig.Instance.InstallDataPath
        TAConfig.Instance.InstallDataPath = AppDomain.CurrentDomain.BaseDirectory
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TAConfig.Instance.InstallDataPath = msOldDataPath
    End Sub

    ''' <summary>
    ''' The workflow names, step names and list levels of a summary, e.g. "A ( B ( C ) D )".
    ''' </summary>
    Private Shared Function Outline(ByVal sHtml As String) As String
        Dim pParts As New List(Of String)
        For Each m As Match In Regex.Matches(sHtml, "<h1>(?:<input[^>]*>)?\s*([^<]*)</h1>|<span class=""name"">([^<]*)</span>|<(/?)ol>")
            If m.Groups(1).Success Then
                pParts.Add(m.Groups(1).Value)
            ElseIf m.Groups(2).Success Then
                pParts.Add(m.Groups(2).Value)
            Else
                pParts.Add(If(m.Groups(3).Value = "/", ")", "("))
            End If
        Next
        Return String.Join(" ", pParts)
    End Function

    <Fact>
    Public Sub PrintSummary_ListsBothWorkflowsWithTheirStepsNestedAndDescribed()
        Dim sXSLT As String = TAConfig.Instance.InstallDataPath & "Resources\xslt\TAM_Print.xsl"
        Dim sHtml As String = New WorkflowReader().ConvertWorkflowXML(File.ReadAllText(TestHost.DataFile("TwoRoots.xml")), sXSLT)

        Assert.Equal("Edit parcels ( Prepare map ( Zoom to area of interest Check layer visibility ) Edit boundaries ) " &
                     "Quality control ( Buffer edited parcels )", Outline(sHtml))
        Assert.Contains("Move vertices to the surveyed positions.", sHtml)
        Assert.Contains("Workflow for editing parcel boundaries.", sHtml)
    End Sub

    <Fact>
    Public Sub OldWorkflow_IsUpgradedAndLosesOnlyItsRetiredItems()
        Dim pReader As New WorkflowReader()
        Dim sXml As String = pReader.ReadWorkflowFile(TestHost.DataFile("OldCommands.xml"))

        Dim pDoc As New XmlDocument()
        pDoc.LoadXml(sXml)
        Assert.Equal(2, pDoc.SelectNodes("/root/root_task/task_step/descendant-or-self::task_step").Count)
        Assert.Equal("Simplify", pDoc.SelectSingleNode("/root/root_task/task_step/task_step/name").InnerText)
        Assert.Empty(pDoc.SelectNodes("//task_task | //diventryform").Cast(Of XmlNode)())
        Assert.Equal({"esriArcMapUI.ZoomInTool;Tools;Zoom In", "Analysis Tools;Buffer_analysis"},
                     pDoc.SelectNodes("//arcmapcmditem | //arcmapgpitem").Cast(Of XmlNode)().Select(Function(n) n.InnerText).ToArray())
    End Sub

    <Fact>
    Public Sub OldWorkflow_WithOnlyARetiredFindCommand_IsUpgraded()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "FindCommand.xml")
        File.WriteAllText(sFile, "<?xml version=""1.0""?><root><root_task><name>Find</name>" &
                          "<arcmapcmditem>esriArcMapUI.FindCommand;Tools;Find</arcmapcmditem></root_task></root>")
        Dim sXml As String = New WorkflowReader().ReadWorkflowFile(sFile)
        Assert.Contains("<name>Find</name>", sXml)
        Assert.DoesNotContain("arcmapcmditem", sXml)
    End Sub

    <Fact>
    Public Sub AboutBox_OpensWithTheEmbeddedImageAndTheVersion()
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Dim pImage As Image = Nothing
            Using answerer As New DialogAnswerer(Function(f)
                                                     pImage = CType(f, Esri.Apf.Windows.BaseAboutDialog).AboutHeaderImage
                                                     Return DialogResult.OK
                                                 End Function)
                host.TA.mnuAboutTA.PerformClick()
                Assert.Single(answerer.Seen)
                Assert.StartsWith("Task Assistant ", answerer.Seen(0))
            End Using
            Assert.NotNull(pImage)
            Assert.Equal(New Size(32, 32), pImage.Size)
        End Using
    End Sub

End Class
