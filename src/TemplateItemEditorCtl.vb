Public Class TemplateItemEditorCtl
    Inherits UserControl

    Public Property HostedInDesigner As Boolean

    Public Sub PopulateLayerListWithLayers(ByVal lstLayers As IList, ByVal lstComposites As IList, ByVal sSelected As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub SetCurrentTemplate(ByVal pTemplate As StepTemplateInfo)
        Throw New NotImplementedException()
    End Sub

    Public Function GetSelectedTemplate() As StepTemplateInfo
        Throw New NotImplementedException()
    End Function

    Public ReadOnly Property SelectionMade As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

End Class
