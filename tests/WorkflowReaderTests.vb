Public Class WorkflowReaderTests

    Private Shared Function DataFile(ByVal sName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", sName)
    End Function

    <Fact>
    Public Sub IsTAMWorkflowFile_TellsWorkflowsFromOtherFiles()
        Dim pReader As New WorkflowReader()
        Assert.True(pReader.IsTAMWorkflowFile(DataFile("TwoRoots.xml")))
        Assert.True(pReader.IsTAMWorkflowFile(DataFile("OldFormat.xml")))
        Assert.False(pReader.IsTAMWorkflowFile(DataFile("NotAWorkflow.xml")))
        Assert.False(pReader.IsTAMWorkflowFile(DataFile("TwoRoots.txt")))
    End Sub

End Class
