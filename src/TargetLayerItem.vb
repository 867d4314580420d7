Public Class TargetLayerItem

    Public Property LayerName As String

    Public Property TargetLayer As String

    Public Property TargetLayerSubtype As String

    Public Property DataFrameName As String

    Public Function Clone() As TargetLayerItem
        Throw New NotImplementedException()
    End Function

End Class
