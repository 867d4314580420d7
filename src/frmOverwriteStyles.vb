''' <summary>
''' Dialog for how loaded styles should overwrite existing ones. The caller sets the label text
''' through LoadStylesLabel, then reads the check box and radio button choices through the read-only
''' properties.
''' </summary>
Public Class frmOverwriteStyles

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  Public ReadOnly Property DoNotShowDialogAgain() As Boolean
    Get
      Return Me.chkDoNotShow.Checked
    End Get
  End Property

  Public ReadOnly Property OverwriteAllStyles() As Boolean
    Get
      Return Me.radAllStyles.Checked
    End Get
  End Property

  Public ReadOnly Property ApplyToAll() As Boolean
    Get
      Return Me.chkApplyAll.Checked
    End Get
  End Property

  Public WriteOnly Property LoadStylesLabel() As String
    Set(ByVal value As String)
      Me.lblLoadStyles.Text = value
    End Set
  End Property
End Class
