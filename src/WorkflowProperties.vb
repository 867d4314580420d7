''' <summary>
''' The workflow's properties: title, author, GUID, version, last saved and the four flags. OK
''' raises WorkflowPropertiesModified with a new WorkflowInfo holding the edited values; the
''' workflow handed in is left as it is.
''' </summary>
Public Class WorkflowProperties

    Public Event WorkflowPropertiesModified(ByVal sender As Object, ByVal e As WorkflowInfoEventArgs)

    Private mpWorkflow As WorkflowInfo
    Private mbReadOnly As Boolean

    ''' <summary>
    ''' Shows the workflow's properties in a modal dialog, editable unless bReadOnly. Last saved is
    ''' set when the workflow is written, so it is only shown.
    ''' </summary>
    Public Sub ShowWorkflowProperties(ByVal pWorkflow As WorkflowInfo, ByVal bReadOnly As Boolean)
        mpWorkflow = pWorkflow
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

        Me.txtTitle.ReadOnly = bReadOnly
        Me.txtAuthor.ReadOnly = bReadOnly
        Me.txtGuid.ReadOnly = bReadOnly
        Me.txtVersion.ReadOnly = bReadOnly
        Me.chkLogHistory.Enabled = Not bReadOnly
        Me.chkLockSteps.Enabled = Not bReadOnly
        Me.chkEvaluateSteps.Enabled = Not bReadOnly
        Me.chkEnforceStepOrder.Enabled = Not bReadOnly
        Me.btnCancel.Visible = Not bReadOnly

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Read-only, OK only closes. Otherwise the edited values go out in a new WorkflowInfo that
    ''' keeps the workflow's file name and description.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not mbReadOnly Then
            Dim pEdited As New WorkflowInfo
            pEdited.FileName = mpWorkflow.FileName
            pEdited.Description = mpWorkflow.Description
            pEdited.LastSaved = mpWorkflow.LastSaved
            pEdited.Title = Me.txtTitle.Text
            pEdited.Author = Me.txtAuthor.Text
            pEdited.Guid = Me.txtGuid.Text
            pEdited.Version = Me.txtVersion.Text
            pEdited.LogHistory = Me.chkLogHistory.Checked
            pEdited.LockSteps = Me.chkLockSteps.Checked
            pEdited.EvaluateSteps = Me.chkEvaluateSteps.Checked
            pEdited.EnforceStepOrder = Me.chkEnforceStepOrder.Checked
            RaiseEvent WorkflowPropertiesModified(Me, New WorkflowInfoEventArgs(pEdited))
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
