''' <summary>
''' The workflow's properties: title, author, GUID, version, last saved and the four flags. Only
''' the author can be edited; OK raises WorkflowPropertiesModified with a new WorkflowInfo holding
''' it, and the workflow handed in is left as it is.
''' </summary>
Public Class WorkflowProperties

    Public Event WorkflowPropertiesModified(ByVal sender As Object, ByVal e As WorkflowInfoEventArgs)

    Private mbReadOnly As Boolean

    ''' <summary>
    ''' Shows the workflow's properties in a modal dialog, the author editable unless bReadOnly.
    ''' </summary>
    Public Sub ShowWorkflowProperties(ByVal pWorkflow As WorkflowInfo, ByVal bReadOnly As Boolean)
        mbReadOnly = bReadOnly

        Me.txtTitle.Text = pWorkflow.Title
        Me.txtAuthor.Text = pWorkflow.Author
        Me.txtGuid.Text = pWorkflow.Guid
        Me.txtVersion.Text = pWorkflow.Version
        Me.txtLastSaved.Text = pWorkflow.LastSaved
        Me.chkLogHistory.Checked = pWorkflow.LogHistory
        Me.chkLockSteps.Checked = pWorkflow.LockSteps
        Me.chkEvaluateSteps.Checked = pWorkflow.EvaluateSteps
        Me.chkEnforceStepOrder.Checked = pWorkflow.EnforceStepOrder

        Me.txtAuthor.ReadOnly = bReadOnly
        Me.btnCancel.Visible = Not bReadOnly

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Read-only, OK only closes. Otherwise the edited author goes out in a new WorkflowInfo.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not mbReadOnly Then
            Dim pEdited As New WorkflowInfo
            pEdited.Author = Me.txtAuthor.Text
            RaiseEvent WorkflowPropertiesModified(Me, New WorkflowInfoEventArgs(pEdited))
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
