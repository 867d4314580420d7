Public Class StepTemplateInfo

    Public Property LayerName As String

    Public Property TemplateName As String

End Class
