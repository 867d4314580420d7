''' <summary>
''' The step that a TaskAssistant event is about.
''' </summary>
Public Class StepEventArgs
    Inherits EventArgs

    Private mStep As StepInfo

    Public Sub New(ByVal pStep As StepInfo)
        mStep = pStep
    End Sub

    ''' <summary>
    ''' The step the event is about.
    ''' </summary>
    Public ReadOnly Property StepInfo() As StepInfo
        Get
            Return mStep
        End Get
    End Property

End Class
