''' <summary>
''' Modal dialog that shows an error text and a list of data frame names. GetNewDataFrame fills the
''' list, shows the form, and returns the chosen text, or "" unless closed with OK. OK closes the
''' form only once an item is selected.
''' </summary>
Public Class frmFixDataframe

  Public Overloads Function GetNewDataFrame(ByVal sErr As String, ByVal lstDataFrames As IList) As String

    lblError.Text = sErr

    cmbDataFrames.Items.Clear()
    Dim s As String
    For Each s In lstDataFrames
      cmbDataFrames.Items.Add(s)
    Next

    If (Me.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
      Return cmbDataFrames.Text
    Else
      Return ""
    End If

  End Function

  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
    If (cmbDataFrames.SelectedIndex >= 0) Then
      btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Hide()
    End If
  End Sub


End Class
