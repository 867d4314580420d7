' A modal dialog lets the user replace a step's template, showing an error message and a template
' control filled with the given layers and composites and preset to the current template.
' GetNewTemplate shows the form and returns the control's selected template on OK, otherwise
' Nothing.
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo

Public Class frmFixTemplate

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Function GetNewTemplate(ByVal sErr As String, _
                                   ByVal lstLayers As IList, _
                                   ByVal lstComposites As IList, _
                                   ByVal pTemplateInfo As StepTemplateInfo) As StepTemplateInfo
        Me.lblError.Text = sErr
        Me.ctrlTemplates.PopulateLayerListWithLayers(lstLayers, lstComposites, "")
        Me.ctrlTemplates.SetCurrentTemplate(pTemplateInfo)
        Dim pNewStepTemplateInfo As StepTemplateInfo = Nothing
        If Me.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            pNewStepTemplateInfo = Me.ctrlTemplates.GetSelectedTemplate()
        End If
        Return pNewStepTemplateInfo
    End Function

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK does nothing until the template control reports a selection, so the dialog cannot be
        ' confirmed without a choice.
        If ctrlTemplates.SelectionMade Then
            btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

End Class
