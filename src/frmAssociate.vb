Public Class frmAssociate

  Private mpUserParams As UserProfileParameters
  Private msCurrentWorkflow As String

#Region "Constructors"

  ''' <summary>
  ''' Leaves the user parameters unset and the workflow empty.
  ''' </summary>
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    msCurrentWorkflow = ""
  End Sub

  Public Sub New(ByVal pUserParams As UserProfileParameters, ByVal sCurrentWorkflow As String)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    mpUserParams = pUserParams
    msCurrentWorkflow = sCurrentWorkflow
  End Sub

#End Region

  Private Sub frmAssociate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Init runs on Load, after the hosted control exists.
    CtlAssociate1.Init(mpUserParams.UserParams(False), msCurrentWorkflow)
  End Sub

  ''' <summary>
  ''' The hosted control raises OnClose for its own close button, so the host form closes with it.
  ''' </summary>
  Private Sub CtlAssociate1_Close() Handles CtlAssociate1.OnClose
    Me.Close()
  End Sub

End Class
