<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkflowProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.lblGuid = New System.Windows.Forms.Label()
        Me.txtGuid = New System.Windows.Forms.TextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.lblLastSaved = New System.Windows.Forms.Label()
        Me.txtLastSaved = New System.Windows.Forms.TextBox()
        Me.chkLogHistory = New System.Windows.Forms.CheckBox()
        Me.chkLockSteps = New System.Windows.Forms.CheckBox()
        Me.chkEvaluateSteps = New System.Windows.Forms.CheckBox()
        Me.chkEnforceStepOrder = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(12, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.Location = New System.Drawing.Point(90, 12)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(282, 20)
        Me.txtTitle.ReadOnly = True
        '
        'lblAuthor
        '
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.Location = New System.Drawing.Point(12, 41)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Text = "Author:"
        '
        'txtAuthor
        '
        Me.txtAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuthor.Location = New System.Drawing.Point(90, 38)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(282, 20)
        '
        'lblGuid
        '
        Me.lblGuid.AutoSize = True
        Me.lblGuid.Location = New System.Drawing.Point(12, 67)
        Me.lblGuid.Name = "lblGuid"
        Me.lblGuid.Text = "GUID:"
        '
        'txtGuid
        '
        Me.txtGuid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGuid.Location = New System.Drawing.Point(90, 64)
        Me.txtGuid.Name = "txtGuid"
        Me.txtGuid.Size = New System.Drawing.Size(282, 20)
        Me.txtGuid.ReadOnly = True
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(12, 93)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Text = "Version:"
        '
        'txtVersion
        '
        Me.txtVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVersion.Location = New System.Drawing.Point(90, 90)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(282, 20)
        Me.txtVersion.ReadOnly = True
        '
        'lblLastSaved
        '
        Me.lblLastSaved.AutoSize = True
        Me.lblLastSaved.Location = New System.Drawing.Point(12, 119)
        Me.lblLastSaved.Name = "lblLastSaved"
        Me.lblLastSaved.Text = "Last saved:"
        '
        'txtLastSaved
        '
        Me.txtLastSaved.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastSaved.Location = New System.Drawing.Point(90, 116)
        Me.txtLastSaved.Name = "txtLastSaved"
        Me.txtLastSaved.Size = New System.Drawing.Size(282, 20)
        Me.txtLastSaved.ReadOnly = True
        '
        'chkLogHistory
        '
        Me.chkLogHistory.AutoSize = True
        Me.chkLogHistory.Location = New System.Drawing.Point(90, 146)
        Me.chkLogHistory.Name = "chkLogHistory"
        Me.chkLogHistory.Text = "Log step history"
        Me.chkLogHistory.UseVisualStyleBackColor = True
        Me.chkLogHistory.Enabled = False
        '
        'chkLockSteps
        '
        Me.chkLockSteps.AutoSize = True
        Me.chkLockSteps.Location = New System.Drawing.Point(90, 170)
        Me.chkLockSteps.Name = "chkLockSteps"
        Me.chkLockSteps.Text = "Lock executed steps"
        Me.chkLockSteps.UseVisualStyleBackColor = True
        Me.chkLockSteps.Enabled = False
        '
        'chkEvaluateSteps
        '
        Me.chkEvaluateSteps.AutoSize = True
        Me.chkEvaluateSteps.Location = New System.Drawing.Point(90, 194)
        Me.chkEvaluateSteps.Name = "chkEvaluateSteps"
        Me.chkEvaluateSteps.Text = "Evaluate steps"
        Me.chkEvaluateSteps.UseVisualStyleBackColor = True
        Me.chkEvaluateSteps.Enabled = False
        '
        'chkEnforceStepOrder
        '
        Me.chkEnforceStepOrder.AutoSize = True
        Me.chkEnforceStepOrder.Location = New System.Drawing.Point(90, 218)
        Me.chkEnforceStepOrder.Name = "chkEnforceStepOrder"
        Me.chkEnforceStepOrder.Text = "Enforce step order"
        Me.chkEnforceStepOrder.UseVisualStyleBackColor = True
        Me.chkEnforceStepOrder.Enabled = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(216, 252)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(297, 252)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'WorkflowProperties
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 287)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.txtAuthor)
        Me.Controls.Add(Me.lblGuid)
        Me.Controls.Add(Me.txtGuid)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.txtVersion)
        Me.Controls.Add(Me.lblLastSaved)
        Me.Controls.Add(Me.txtLastSaved)
        Me.Controls.Add(Me.chkLogHistory)
        Me.Controls.Add(Me.chkLockSteps)
        Me.Controls.Add(Me.chkEvaluateSteps)
        Me.Controls.Add(Me.chkEnforceStepOrder)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WorkflowProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Workflow Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents lblGuid As System.Windows.Forms.Label
    Friend WithEvents txtGuid As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblLastSaved As System.Windows.Forms.Label
    Friend WithEvents txtLastSaved As System.Windows.Forms.TextBox
    Friend WithEvents chkLogHistory As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockSteps As System.Windows.Forms.CheckBox
    Friend WithEvents chkEvaluateSteps As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnforceStepOrder As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
