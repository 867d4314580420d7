' Shows workflow HTML in an embedded WebBrowser and offers a context menu for checkboxes and
' printing. The form does not build the HTML itself: clicking the checkbox menu item raises
' ReloadWorkflow, so the owner can read ShowCheckboxes, regenerate the content and push it back
' through WorkflowText.
Imports Esri.Apf.Windows

Public Class frmTaskAssistantViewer

    Public Event ReloadWorkflow As EventHandler

    Public Property WorkflowText() As String
        Get
            Return Me.WebBrowser1.DocumentText
        End Get
        Set(ByVal value As String)
            ' Once a document exists, it is reopened and rewritten in place. Before that, the
            ' first load goes through DocumentText, which the control loads asynchronously.
            If WebBrowser1.Document IsNot Nothing Then
                WebBrowser1.Document.OpenNew(True)
                WebBrowser1.Document.Write(value)
            Else

                WebBrowser1.DocumentText = value
            End If

            ' The form is repainted; WebBrowser1.Refresh would reload the blank page over the content.
            Me.Refresh()
        End Set
    End Property

    Public ReadOnly Property ShowCheckboxes() As Boolean
        Get
            Return Me.mnuShowCheckboxes.Checked
        End Get

    End Property

    Public Sub ForcePrint()
        Me.WebBrowser1.ShowPrintDialog()
    End Sub

    Private Sub frmTaskAssistantViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Gives the viewer's context menu the ArcGIS menu renderer.
        Me.ctxViewer.Renderer = New ArcGISContextMenuRenderer

    End Sub

    Private Sub mnuShowCheckboxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowCheckboxes.Click
        RaiseEvent ReloadWorkflow(sender, e)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        Me.WebBrowser1.ShowPrintDialog()
    End Sub

    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        Me.WebBrowser1.ShowPrintPreviewDialog()
    End Sub
End Class
