''' <summary>
''' Modal dialog that shows an error text and the LayerName of each LayerItemConfig. GetNewLayer
''' fills the list, shows the form, and returns the chosen name, or "" unless closed with OK. OK
''' closes the form only once an item is selected.
''' </summary>
Public Class frmFixLayer

  Public Overloads Function GetNewLayer(ByVal sErr As String, ByVal lstLayers As IList) As String
    lblError.Text = sErr

    cmbLayers.Items.Clear()
    Dim pLayer As LayerItemConfig
    For Each pLayer In lstLayers
      cmbLayers.Items.Add(pLayer.LayerName)
    Next

    If (Me.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
      Return cmbLayers.Text
    Else
      Return ""
    End If

  End Function

  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
    If (cmbLayers.SelectedIndex >= 0) Then
      btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Hide()
    End If
  End Sub
End Class
