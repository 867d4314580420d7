Namespace Common
    ''' <summary>
    ''' A list of step styles, such as the styles that the current workflow uses.
    ''' </summary>
    Public Class StepInfoStyleList
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' Adds a style at the end of the list.
        ''' </summary>
        Public Sub Add(ByVal pStyle As StepInfoStyle)
            Me.List.Add(pStyle)
        End Sub

    End Class
End Namespace
