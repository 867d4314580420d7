''' <summary>
''' Checks that IsTAMWorkflowFile accepts two test data files and rejects two others, each file path
''' resolved through TestHost.DataFile.
''' </summary>
Public Class WorkflowReaderTests

    <Fact>
    Public Sub IsTAMWorkflowFile_TellsWorkflowsFromOtherFiles()
        Dim pReader As New WorkflowReader()
        Assert.True(pReader.IsTAMWorkflowFile(TestHost.DataFile("TwoRoots.xml")))
        Assert.True(pReader.IsTAMWorkflowFile(TestHost.DataFile("OldFormat.xml")))
        Assert.False(pReader.IsTAMWorkflowFile(TestHost.DataFile("NotAWorkflow.xml")))
        ' This file shares its base name with the accepted TwoRoots.xml, yet the expected result
        ' is False.
        Assert.False(pReader.IsTAMWorkflowFile(TestHost.DataFile("TwoRoots.txt")))
    End Sub

End Class
