''' <summary>
''' The layer (and subtype) that a step makes the edit target, in a data frame.
''' </summary>
Public Class TargetLayerItem

    Public Property LayerName As String

    Public Property TargetLayer As String

    Public Property TargetLayerSubtype As String

    Public Property DataFrameName As String

    Public Function Clone() As TargetLayerItem
        Return CType(Me.MemberwiseClone(), TargetLayerItem)
    End Function

End Class
