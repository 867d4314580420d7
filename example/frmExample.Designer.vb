<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExample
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
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuHost = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuValidate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWorkflowProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStepStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TaskAssistant1 = New Esri.Apf.Apps.TaskAssistantSDK.TaskAssistant()
        Me.dlgOpenMap = New System.Windows.Forms.OpenFileDialog()
        Me.mnuMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHost})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(360, 24)
        '
        'mnuHost
        '
        Me.mnuHost.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuValidate, Me.mnuWorkflowProperties, Me.mnuStepStyle, Me.mnuViewSummary, Me.mnuSeparator1, Me.mnuOpenMap})
        Me.mnuHost.Name = "mnuHost"
        Me.mnuHost.Text = "&Host"
        '
        'mnuValidate
        '
        Me.mnuValidate.Name = "mnuValidate"
        Me.mnuValidate.Text = "&Validate"
        '
        'mnuWorkflowProperties
        '
        Me.mnuWorkflowProperties.Name = "mnuWorkflowProperties"
        Me.mnuWorkflowProperties.Text = "Workflow &Properties"
        '
        'mnuStepStyle
        '
        Me.mnuStepStyle.Name = "mnuStepStyle"
        Me.mnuStepStyle.Text = "Step st&yle"
        '
        'mnuViewSummary
        '
        Me.mnuViewSummary.Name = "mnuViewSummary"
        Me.mnuViewSummary.Text = "View &summary"
        '
        'mnuSeparator1
        '
        Me.mnuSeparator1.Name = "mnuSeparator1"
        '
        'mnuOpenMap
        '
        Me.mnuOpenMap.Name = "mnuOpenMap"
        Me.mnuOpenMap.Text = "&Open map document..."
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.stsMain.Name = "stsMain"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        '
        'TaskAssistant1
        '
        Me.TaskAssistant1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TaskAssistant1.Name = "TaskAssistant1"
        Me.TaskAssistant1.ShowTooltips = True
        '
        'dlgOpenMap
        '
        Me.dlgOpenMap.Filter = "Map documents (*.mxd)|*.mxd|All files (*.*)|*.*"
        '
        'frmExample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 560)
        Me.Controls.Add(Me.TaskAssistant1)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmExample"
        Me.Text = "Task Assistant example host"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuHost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuValidate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWorkflowProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStepStyle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TaskAssistant1 As Esri.Apf.Apps.TaskAssistantSDK.TaskAssistant
    Friend WithEvents dlgOpenMap As System.Windows.Forms.OpenFileDialog
End Class
