Imports System.ComponentModel
Imports System.Drawing.Design

Namespace Common
    ''' <summary>
    ''' The designer's editor for the TaskAssistant's NodeStyles property: opens the Style
    ''' Manager dialog on the shared StyleManager.
    ''' </summary>
    Public Class StepInfoStyleItemEditor
        Inherits System.Drawing.Design.UITypeEditor

        ''' <summary>
        ''' The property is edited in a modal dialog.
        ''' </summary>
        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        ''' <summary>
        ''' Shows the Style Manager dialog; the property's value itself stays as it was.
        ''' </summary>
        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim pStyleManager As StyleManager = StepConfiguration.Instance.StyleManager
            pStyleManager.ResetSessionStyleLists()
            Using frm As New frmStyleManager(pStyleManager)
                frm.ShowDialog()
            End Using
            pStyleManager.UpdateAllStyleImageIndeces()
            pStyleManager.ResetSessionStyleLists()
            Return value
        End Function

    End Class
End Namespace
