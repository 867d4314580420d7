''' <summary>
''' A layer that a step names, with the snapping and display flags the step sets on it.
''' </summary>
Public Class LayerInfo

    Private msName As String
    Private msAlias As String
    Private mbVertex As Boolean
    Private mbEdge As Boolean
    Private mbEnd As Boolean
    Private mbVisibility As Boolean
    Private mbSelectable As Boolean
    Private mbTOCHighlight As Boolean

    Public Sub New(ByVal sName As String, ByVal sAlias As String, ByVal bVertex As Boolean, ByVal bEdge As Boolean, ByVal bEnd As Boolean, ByVal bVisibility As Boolean, ByVal bSelectable As Boolean, ByVal bTOCHighlight As Boolean)
        msName = sName
        msAlias = sAlias
        mbVertex = bVertex
        mbEdge = bEdge
        mbEnd = bEnd
        mbVisibility = bVisibility
        mbSelectable = bSelectable
        mbTOCHighlight = bTOCHighlight
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return msName
        End Get
    End Property

    ''' <summary>
    ''' Snap to the layer's vertices (classic snapping).
    ''' </summary>
    Public ReadOnly Property Vertex() As Boolean
        Get
            Return mbVertex
        End Get
    End Property

    ''' <summary>
    ''' Snap to the layer's edges (classic snapping).
    ''' </summary>
    Public ReadOnly Property Edge() As Boolean
        Get
            Return mbEdge
        End Get
    End Property

    ''' <summary>
    ''' Snap to the layer's end points (classic snapping).
    ''' </summary>
    Public ReadOnly Property [End]() As Boolean
        Get
            Return mbEnd
        End Get
    End Property

    Public ReadOnly Property Visibility() As Boolean
        Get
            Return mbVisibility
        End Get
    End Property

    Public ReadOnly Property Selectable() As Boolean
        Get
            Return mbSelectable
        End Get
    End Property

    Public ReadOnly Property TOCHighlight() As Boolean
        Get
            Return mbTOCHighlight
        End Get
    End Property

End Class
