' A modal dialog asks the user to choose a replacement target layer, showing an error message and
' a selection control filled from a supplied layer list. The caller calls GetNewTargetLayer, which
' fills the control and shows the form modally. Closing the control writes a read-only text
' summary of the choice, and OK only takes effect once that text is non-empty. The result is a
' clone of the control's selection, or Nothing.
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo

Public Class frmFixTargetLayer

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK is ignored until the CloseCtrl handler has filled the text box, because the user
        ' cannot type into it.
        If edtTargetLayer.Text.Length > 0 Then
            btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub btnShowCtrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowCtrl.Click
        ctlTargetLayer.Visible = Not ctlTargetLayer.Visible
    End Sub

    Private Sub edtTargetLayer_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edtTargetLayer.KeyPress
        ' Every keystroke is marked handled, which makes the text box effectively read-only, so
        ' its text only ever comes from the control.
        e.Handled = True
    End Sub

    Private Sub ctlTargetLayer_CloseCtrl() Handles ctlTargetLayer.CloseCtrl
        ctlTargetLayer.Visible = False
        If Not ctlTargetLayer.SelectedTargetLayer Is Nothing Then
            Dim sTargetLayerItem As String = ctlTargetLayer.SelectedTargetLayer.TargetLayer
            If ctlTargetLayer.SelectedTargetLayer.TargetLayerSubtype.Length > 0 Then
                ' Example: layer "Parcels" with subtype "Residential" shows as
                ' "Parcels,Residential", and an empty subtype shows just "Parcels".
                sTargetLayerItem = sTargetLayerItem & "," & ctlTargetLayer.SelectedTargetLayer.TargetLayerSubtype
            End If
            edtTargetLayer.Text = sTargetLayerItem
        End If

    End Sub


    Public Function GetNewTargetLayer(ByVal sErr As String, _
                                      ByVal lstLayers As IList _
                                      ) As TargetLayerItem

        Me.lblError.Text = sErr
        Me.ctlTargetLayer.InitTargetLayerSelections(lstLayers, Nothing)

        Dim pTargetLayerItem As TargetLayerItem = Nothing

        If Me.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If Not ctlTargetLayer.SelectedTargetLayer Is Nothing Then
                ' The caller receives what Clone returns rather than the control's own selection
                ' object.
                pTargetLayerItem = ctlTargetLayer.SelectedTargetLayer.Clone()
            End If
        End If
        If Not pTargetLayerItem Is Nothing Then
            ' A selection with an empty layer name counts as no choice and yields Nothing.
            If pTargetLayerItem.LayerName.Length > 0 Then
                Return pTargetLayerItem
            End If
        End If
        Return Nothing
    End Function
    
End Class
