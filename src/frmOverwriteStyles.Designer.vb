<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOverwriteStyles
  Inherits Esri.Apf.Windows.BaseForm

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOverwriteStyles))
    Me.chkApplyAll = New System.Windows.Forms.CheckBox()
    Me.chkDoNotShow = New System.Windows.Forms.CheckBox()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOk = New System.Windows.Forms.Button()
    Me.radNewStyles = New System.Windows.Forms.RadioButton()
    Me.radAllStyles = New System.Windows.Forms.RadioButton()
    Me.lblLoadStyles = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'chkApplyAll
    '
    resources.ApplyResources(Me.chkApplyAll, "chkApplyAll")
    Me.chkApplyAll.Name = "chkApplyAll"
    Me.chkApplyAll.UseVisualStyleBackColor = True
    '
    'chkDoNotShow
    '
    resources.ApplyResources(Me.chkDoNotShow, "chkDoNotShow")
    Me.chkDoNotShow.Name = "chkDoNotShow"
    Me.chkDoNotShow.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    resources.ApplyResources(Me.btnCancel, "btnCancel")
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnOk
    '
    resources.ApplyResources(Me.btnOk, "btnOk")
    Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btnOk.Name = "btnOk"
    Me.btnOk.UseVisualStyleBackColor = True
    '
    'radNewStyles
    '
    resources.ApplyResources(Me.radNewStyles, "radNewStyles")
    Me.radNewStyles.Name = "radNewStyles"
    Me.radNewStyles.UseVisualStyleBackColor = True
    '
    'radAllStyles
    '
    resources.ApplyResources(Me.radAllStyles, "radAllStyles")
    Me.radAllStyles.Checked = True
    Me.radAllStyles.Name = "radAllStyles"
    Me.radAllStyles.TabStop = True
    Me.radAllStyles.UseVisualStyleBackColor = True
    '
    'lblLoadStyles
    '
    resources.ApplyResources(Me.lblLoadStyles, "lblLoadStyles")
    Me.lblLoadStyles.Name = "lblLoadStyles"
    '
    'frmOverwriteStyles
    '
    Me.AcceptButton = Me.btnOk
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCancel
    Me.Controls.Add(Me.chkApplyAll)
    Me.Controls.Add(Me.chkDoNotShow)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOk)
    Me.Controls.Add(Me.radNewStyles)
    Me.Controls.Add(Me.radAllStyles)
    Me.Controls.Add(Me.lblLoadStyles)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmOverwriteStyles"
    Me.ShowIcon = False
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents chkApplyAll As System.Windows.Forms.CheckBox
  Friend WithEvents chkDoNotShow As System.Windows.Forms.CheckBox
  Private WithEvents btnCancel As System.Windows.Forms.Button
  Private WithEvents btnOk As System.Windows.Forms.Button
  Private WithEvents radNewStyles As System.Windows.Forms.RadioButton
  Private WithEvents radAllStyles As System.Windows.Forms.RadioButton
  Friend WithEvents lblLoadStyles As System.Windows.Forms.Label
End Class
