Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' The one configuration that all steps share: the styles, and what the host's open map holds.
''' </summary>
Public Class StepConfiguration

    Private Shared mInstance As StepConfiguration
    Private mStyleManager As StyleManager

    ''' <summary>
    ''' The shared configuration, made on first use.
    ''' </summary>
    Public Shared ReadOnly Property Instance As StepConfiguration
        Get
            If mInstance Is Nothing Then
                mInstance = New StepConfiguration
            End If
            Return mInstance
        End Get
    End Property

    ''' <summary>
    ''' The one StyleManager that all controls share, made on first use.
    ''' </summary>
    Public ReadOnly Property StyleManager As StyleManager
        Get
            If Me.mStyleManager Is Nothing Then
                Me.mStyleManager = New StyleManager()
            End If
            Return Me.mStyleManager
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
