Imports System.Drawing

''' <summary>
''' The jobs that rest on the library's resources: the old-format upgrade made by the XSLT files
''' found under TAConfig.InstallDataPath, and the About box with its embedded image.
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
        End Using
    End Sub

End Class
