Imports Esri.Apf.Apps.TaskAssistantSDK.Common

Public Class StepConfiguration

    Public Shared ReadOnly Property Instance As StepConfiguration
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property StyleManager As StyleManager
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Function GetDataFrameNames() As IList
        Throw New NotImplementedException()
    End Function

    Public Function GetLayerItems(ByVal sDataFrame As String) As IList
        Throw New NotImplementedException()
    End Function

    Public Function GetCompositeTemplates(ByVal sDataFrame As String) As IList
        Throw New NotImplementedException()
    End Function

End Class
