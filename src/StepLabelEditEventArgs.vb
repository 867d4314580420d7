''' <summary>
''' The step whose label the user has edited.
''' </summary>
Public Class StepLabelEditEventArgs
    Inherits StepEventArgs

    Public Sub New(ByVal pStep As StepInfo)
        MyBase.New(pStep)
    End Sub

End Class
