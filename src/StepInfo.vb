Imports System.Collections.Specialized
Imports System.Text
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

Public Class StepInfo

    Public Enum enumStepEvaluation
        enumUndefined
        enumEvaluate
        enumIgnore
        enumInvalid
        enumEvalMandatory
        enumEvalWarning
    End Enum

    Public Enum enumStepStatus
        enumNotExecuted
        enumStepExecuted
        enumDisabledExecuted
    End Enum

    Public Sub New(ByVal sName As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub New(ByVal xmlStepNode As XmlNode)
        Throw New NotImplementedException()
    End Sub

    Public Property Name As String

    Public Property TreeNode As TreeNode

    Public ReadOnly Property Description As DescriptionItem
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Property Status As StepInfo.enumStepStatus

    Public Property Evaluation As StepInfo.enumStepEvaluation

    Public Property EvaluationMessage As String

    Public Property NodeStyle As StepInfoStyle

    Public Property [ReadOnly] As Boolean

    Public Function CompareTo(ByVal obj As Object) As Integer
        Throw New NotImplementedException()
    End Function

    Public Function ToStringInternal(ByVal bUsingEditTemplates As Boolean, ByVal bUsingClassicSnapping As Boolean) As String
        Throw New NotImplementedException()
    End Function

    Public Sub ClearArcGISProperties()
        Throw New NotImplementedException()
    End Sub

    Public ReadOnly Property LinkedSteps As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub AddLinkedStep(ByVal pStep As StepInfo)
        Throw New NotImplementedException()
    End Sub

    Public Function ContainsUnsupportedElements() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function ContainsUnsupportedElements(ByVal bUsingEditTemplates As Boolean, ByVal bUsingClassicSnapping As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function

    Public ReadOnly Property UnsupportedElements As StringCollection
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub ClearUnsupportedElements(ByVal bUsingEditTemplates As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public ReadOnly Property FollowingSteps As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub WriteToWorkflowXMLString(ByVal sBuf As StringBuilder, ByVal bUsingEditTemplates As Boolean, ByVal sIndent As String)
        Throw New NotImplementedException()
    End Sub

    Public Property DataFrame As String

    Public ReadOnly Property LayerInfo As ArrayList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Property ForceProperties As Boolean

    Public Property TargetLayer As TargetLayerItem

    Public ReadOnly Property TemplateItem As StepTemplateInfo
        Get
            Throw New NotImplementedException()
        End Get
    End Property

End Class
