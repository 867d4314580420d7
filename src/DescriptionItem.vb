Public Class DescriptionItem

    Public Property Description As String

    Public ReadOnly Property DescriptionTextLength As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property

End Class
