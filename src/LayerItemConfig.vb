Public Class LayerItemConfig

    Public ReadOnly Property LayerName As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

End Class
