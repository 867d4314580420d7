''' <summary>
''' The feature template that a step makes current: a template of a layer.
''' </summary>
Public Class StepTemplateInfo

    Public Property LayerName As String

    Public Property TemplateName As String

End Class
