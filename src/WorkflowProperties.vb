Public Class WorkflowProperties
    Inherits Form

    Public Event WorkflowPropertiesModified(ByVal sender As Object, ByVal e As WorkflowInfoEventArgs)

    Public Sub ShowWorkflowProperties(ByVal pWorkflow As WorkflowInfo, ByVal bReadOnly As Boolean)
        Throw New NotImplementedException()
    End Sub

End Class
