Public Class ValidationItemList
    Inherits System.Collections.CollectionBase

    Public Function ErrorCount() As Integer
        Throw New NotImplementedException()
    End Function

End Class
