''' <summary>
''' A drop-down picker of the edit target: the data frame's layers, each with its subtypes below it.
''' Clicking an entry (or Enter on it) picks it and raises CloseCtrl; clicking a layer picks the
''' layer with no subtype.
''' </summary>
Public Class TargetLayerEditorCtl
    Inherits UserControl

    Friend WithEvents tvwLayers As TreeView
    ' The entry last picked (kept apart from the tree's selection, which Mono resets when the
    ' dialog holding the picker closes).
    Private mSelectedTargetLayer As TargetLayerItem = Nothing

    ''' <summary>
    ''' Raised when the user has picked an entry; SelectedTargetLayer then holds it.
    ''' </summary>
    Public Event CloseCtrl()

    ''' <summary>
    ''' An empty picker; InitTargetLayerSelections fills it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.tvwLayers = New TreeView
        Me.tvwLayers.Dock = DockStyle.Fill
        Me.tvwLayers.HideSelection = False
        Me.Controls.Add(Me.tvwLayers)
    End Sub

    ''' <summary>
    ''' The picked entry (layer, target and subtype; subtype "" for the layer itself), or Nothing
    ''' while none is picked. Its DataFrameName is left for the caller to set.
    ''' </summary>
    Public ReadOnly Property SelectedTargetLayer As TargetLayerItem
        Get
            Return Me.mSelectedTargetLayer
        End Get
    End Property

    ''' <summary>
    ''' Lists the layers (LayerItemConfig) with their subtypes, and selects the entry of pCurrent
    ''' when it is given and listed.
    ''' </summary>
    Public Sub InitTargetLayerSelections(ByVal lstLayers As IList, ByVal pCurrent As TargetLayerItem)
        Me.tvwLayers.BeginUpdate()
        Me.tvwLayers.Nodes.Clear()
        Me.mSelectedTargetLayer = Nothing
        For Each pLayer As LayerItemConfig In lstLayers
            Dim nLayer As TreeNode = Me.tvwLayers.Nodes.Add(pLayer.LayerName)
            nLayer.Tag = NewTargetLayerItem(pLayer.LayerName, "")
            SelectIfCurrent(nLayer, pCurrent)
            For Each sSubtype As String In pLayer.Subtypes
                Dim nSubtype As TreeNode = nLayer.Nodes.Add(sSubtype)
                nSubtype.Tag = NewTargetLayerItem(pLayer.LayerName, sSubtype)
                SelectIfCurrent(nSubtype, pCurrent)
            Next
        Next
        Me.tvwLayers.ExpandAll()
        Me.tvwLayers.EndUpdate()
    End Sub

    Private Shared Function NewTargetLayerItem(ByVal sLayer As String, ByVal sSubtype As String) As TargetLayerItem
        Dim pItem As New TargetLayerItem
        pItem.LayerName = sLayer
        pItem.TargetLayer = sLayer
        pItem.TargetLayerSubtype = sSubtype
        pItem.DataFrameName = ""
        Return pItem
    End Function

    Private Sub SelectIfCurrent(ByVal pNode As TreeNode, ByVal pCurrent As TargetLayerItem)
        If pCurrent Is Nothing Then Exit Sub
        Dim pItem As TargetLayerItem = pNode.Tag
        If String.Compare(pItem.LayerName, pCurrent.LayerName, True) = 0 AndAlso _
           String.Compare(pItem.TargetLayerSubtype, pCurrent.TargetLayerSubtype, True) = 0 Then
            Me.tvwLayers.SelectedNode = pNode
            Me.mSelectedTargetLayer = pItem
        End If
    End Sub

    Private Sub tvwLayers_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles tvwLayers.NodeMouseClick
        Me.tvwLayers.SelectedNode = e.Node
        Me.mSelectedTargetLayer = e.Node.Tag
        RaiseEvent CloseCtrl()
    End Sub

    Private Sub tvwLayers_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tvwLayers.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Me.tvwLayers.SelectedNode IsNot Nothing Then
            e.Handled = True
            Me.mSelectedTargetLayer = Me.tvwLayers.SelectedNode.Tag
            RaiseEvent CloseCtrl()
        End If
    End Sub

End Class
