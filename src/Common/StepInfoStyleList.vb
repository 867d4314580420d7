Namespace Common
    Public Class StepInfoStyleList
        Inherits System.Collections.CollectionBase

        Public Sub Add(ByVal pStyle As StepInfoStyle)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
