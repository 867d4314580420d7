Public Class TargetLayerEditorCtl
    Inherits UserControl

    Public Event CloseCtrl()

    Public ReadOnly Property SelectedTargetLayer As TargetLayerItem
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub InitTargetLayerSelections(ByVal lstLayers As IList, ByVal pCurrent As TargetLayerItem)
        Throw New NotImplementedException()
    End Sub

End Class
