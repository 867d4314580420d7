Public Class StepInfoGlobal

    Public Shared ReadOnly sTab As String

    Public Shared ReadOnly sHEADER As String

    Public Shared ReadOnly sFOOTER As String

    Public Shared ReadOnly sIndentChar As Char

    Public Shared ReadOnly Indent As Integer

End Class
