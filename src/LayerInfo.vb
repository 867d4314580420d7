Public Class LayerInfo

    Public Sub New(ByVal sName As String, ByVal sAlias As String, ByVal bVertex As Boolean, ByVal bEdge As Boolean, ByVal bEnd As Boolean, ByVal bVisibility As Boolean, ByVal bSelectable As Boolean, ByVal bTOCHighlight As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public ReadOnly Property Name As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property Vertex As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property Edge As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property [End] As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property Visibility As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property Selectable As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public ReadOnly Property TOCHighlight As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property

End Class
