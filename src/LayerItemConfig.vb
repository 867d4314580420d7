Imports System.Collections.Specialized

''' <summary>
''' A layer of a data frame of the open map, with the names of its subtypes (empty when the layer
''' has none).
''' </summary>
Public Class LayerItemConfig

    Private msLayerName As String
    Private mSubtypes As StringCollection

    ''' <summary>
    ''' A layer with the given name and subtype names.
    ''' </summary>
    Public Sub New(ByVal sLayerName As String, ByVal colSubtypes As StringCollection)
        Me.msLayerName = sLayerName
        Me.mSubtypes = colSubtypes
    End Sub

    ''' <summary>
    ''' The layer's name in the data frame.
    ''' </summary>
    Public ReadOnly Property LayerName As String
        Get
            Return Me.msLayerName
        End Get
    End Property

    ''' <summary>
    ''' The names of the layer's subtypes, any of which can be the edit target.
    ''' </summary>
    Public ReadOnly Property Subtypes As StringCollection
        Get
            Return Me.mSubtypes
        End Get
    End Property

End Class
