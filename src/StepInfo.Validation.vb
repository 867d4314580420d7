Partial Public Class StepInfo

    Public ReadOnly Property ValidationItems As ValidationItemList
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub ResetValidationItems()
        Throw New NotImplementedException()
    End Sub

    Public Function Validate(ByVal bUsingEditTemplates As Boolean, ByVal bUsingClassicSnapping As Boolean) As String
        Throw New NotImplementedException()
    End Function

End Class
