Public Class ValidationItem

    Public ReadOnly Property IsError As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property ToStringInternal As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property ValidationType As enumValidationItemType
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property ValidationMsg As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Function GetErrorItem() As String
        Throw New NotImplementedException()
    End Function

End Class
