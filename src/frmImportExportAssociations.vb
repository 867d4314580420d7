' Lets the user pick map associations from a configuration and either return them to the caller
' (import) or save them to an XML file (export). LoadItems builds a two-level tree: one node per
' entry whose key ends in ".mxd", with one child per comma-separated name in its value. Check
' changes enable the action button only while some map node is not unchecked. On the action click,
' fully checked children are gathered as single-pair entries. Import then stores them for
' SelectedItems and closes the form, while export writes them to a file the user picks.
Imports Esri.Apf.Common.Config
Imports Esri.Apf.Common.IO
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Windows.Controls
Imports Esri.Apf.Windows
Imports System.IO
Imports System.Collections.Specialized


''' -----------------------------------------------------------------------------
''' Class	: frmImportExportAssociations
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Form for Importing and exporting map Associations from the configuration
''' </summary>
''' -----------------------------------------------------------------------------
Public Class frmImportExportAssociations

  ''' <summary>
  ''' Set by the constructor; chooses the captions shown on load and what the action button does.
  ''' </summary>
  Private mbImport As Boolean = True
  Private mpParams As ConfigParameters
  ''' <summary>
  ''' Remains Nothing unless an import completes, so a caller can tell that the form was closed
  ''' without importing.
  ''' </summary>
  Private mSelItems As ConfigParameters = Nothing

#Region " Constant variables in winform"



#End Region

#Region " Constructors "

  Public Sub New(ByVal pParams As ConfigParameters, ByVal bImport As Boolean)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    mbImport = bImport
    mpParams = pParams
  End Sub

#End Region

#Region " Properties "
  ''' <summary>
  ''' All selected items will be added to the config parameters
  ''' Just check "Is Nothing" when user clicked close button at this form.
  ''' </summary>
  Public ReadOnly Property SelectedItems() As ConfigParameters
    Get
      ' Returns Nothing in export mode, or when the form was closed before an import.
      Return mSelItems
    End Get
  End Property
#End Region

#Region " Event Handlers "

  Private Sub frmImportExportAssocations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    LoadItems()
    'set labels based on import - export mode
    If mbImport Then
      Me.Text = My.Resources.sImportAssocationsCaption
      Me.btnImportExport.Text = My.Resources.sImport
      Me.ToolTip1.SetToolTip(Me.btnImportExport, My.Resources.sImportTooltip)
    Else
      Me.Text = My.Resources.sExportAssocationsCaption
      Me.btnImportExport.Text = My.Resources.sExport
      Me.ToolTip1.SetToolTip(Me.btnImportExport, My.Resources.sExportTooltip)
    End If
    ' Stays disabled until the AfterCheck handler finds a map node that is checked or partly
    ' checked.
    Me.btnImportExport.Enabled = False
  End Sub

  Private Sub tvwAssocations_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwAssociations.AfterSelect
    If Me.tvwAssociations.SelectedNode IsNot Nothing Then
      ' Selecting a node toggles its check box, so clicking a label behaves like clicking the box,
      ' and this raises AfterCheck in turn.
      Me.tvwAssociations.SelectedNode.Checked = Not Me.tvwAssociations.SelectedNode.Checked
    End If
  End Sub
  Private Sub tvwAssocations_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwAssociations.AfterCheck
    Dim node As TreeNode
    Dim bFound As Boolean = False
    ' Only top-level map nodes are tested, and a partly checked map node is enough to enable the
    ' button.
    For Each node In Me.tvwAssociations.Nodes
      If Me.tvwAssociations.GetChecked(node) <> TriStateTreeView.CheckState.Unchecked Then
        bFound = True
        Exit For
      End If
    Next node
    Me.btnImportExport.Enabled = bFound
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub

  Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
    Dim node As TreeNode
    For Each node In Me.tvwAssociations.Nodes
      Me.tvwAssociations.SetChecked(node, TriStateTreeView.CheckState.Checked)
    Next node
  End Sub

  Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
    Dim node As TreeNode
    For Each node In Me.tvwAssociations.Nodes
      Me.tvwAssociations.SetChecked(node, TriStateTreeView.CheckState.Unchecked)
    Next node
  End Sub

  Private Sub btnImportExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportExport.Click
    Dim pSelectedItems As New ConfigParameters("Associations")
    Dim node, child As TreeNode
    For Each node In Me.tvwAssociations.Nodes
      ' Unchecked map nodes are skipped whole, and within the others only fully checked children
      ' count. Each child becomes its own dictionary keyed by the map name. For example, "a.mxd"
      ' with checked children "x" and "y" yields two entries, {a.mxd: x} and {a.mxd: y}, not one
      ' joined value.
      If Me.tvwAssociations.GetChecked(node) <> TriStateTreeView.CheckState.Unchecked Then
        For Each child In node.Nodes
          If Me.tvwAssociations.GetChecked(child) = TriStateTreeView.CheckState.Checked Then
            Dim newItem As New HybridDictionary
            newItem.Add(node.Text, child.Text)
            pSelectedItems.Add(newItem)
          End If
        Next
      End If
    Next node
    Try
      If mbImport Then
        ' An empty selection shows a message and leaves the form open so the checks can be
        ' changed.
        If pSelectedItems.RawParameters.Count = 0 Then
          MsgBox(My.Resources.sImportAssociationsError, MsgBoxStyle.Information, My.Resources.sImportAssocationsCaption)
          Exit Sub
        End If
        ' Stored before closing so the caller can read it through SelectedItems.
        mSelItems = pSelectedItems
        Me.Close()
      Else
        If pSelectedItems.RawParameters.Count = 0 Then
          MsgBox(My.Resources.sImportAssociationsSelError, MsgBoxStyle.Information, My.Resources.sExportAssocationsCaption)
          Exit Sub
        End If
        Dim pCommonFileDlg As New Apf.Windows.CommonDlgSupport
        pCommonFileDlg.InitialFolder = "c:\"
        Dim sFileName As String = Apf.Windows.CommonDlgSupport.SaveFileAs(Nothing, My.Resources.sExportAssocationsCaption, My.Resources.sAssociationFilter)
        If sFileName.Length = 0 Then
          Exit Sub
        End If
        Dim sFileFolder As String = Path.GetDirectoryName(sFileName)
        ' Refuses targets at or below either the all-users or current-user TAM folder, comparing
        ' lowercased prefixes so case is ignored.
        If sFileFolder.ToLower().StartsWith(TAMCommon.AllUsersTAMPath.ToLower()) Or sFileFolder.ToLower().StartsWith(TAMCommon.CurrentUserTAMPath.ToLower()) Then
          MsgBox(System.String.Format(My.Resources.sExportAssociationsFolderError, sFileFolder), MsgBoxStyle.Exclamation, My.Resources.sExportAssocationsCaption)
          Exit Sub
        End If
        Dim sXmlStr As String = ""
        Dim sErrMsg As String = ""
        ' A failure in either the XML conversion or the file write becomes one message: the
        ' formatted file name followed by the exception text. An empty XML string writes nothing
        ' and reports nothing.
        Try
          sXmlStr = pSelectedItems.WriteToXML(True)
          If sXmlStr.Length > 0 Then
            Try
              TextFileIO.PutFileAsString(sFileName, sXmlStr)
            Catch ex As Exception
              sErrMsg = System.String.Format(My.Resources.sExportAssociationsError, sFileName) + ex.Message
            End Try
          End If
        Catch ex As Exception
          sErrMsg = System.String.Format(My.Resources.sExportAssociationsError, sFileName) + ex.Message
        End Try
        ' Export keeps the form open whether it succeeded or failed.
        If sErrMsg.Length > 0 Then
          MsgBox(sErrMsg, MsgBoxStyle.Exclamation, My.Resources.sExportAssocationsCaption)
        End If
      End If
    Finally
      pSelectedItems = Nothing
    End Try
  End Sub

  Private Sub LoadItems()
    Me.tvwAssociations.BeginUpdate()
    ' The tree is rebuilt from scratch on every load.
    If Me.tvwAssociations.Nodes.Count > 0 Then
      Me.tvwAssociations.Nodes.Clear()
    End If
    For Each pDictEntry As DictionaryEntry In mpParams.RawParameters
      Dim sMapName As String = pDictEntry.Key.ToString
      ' The ".mxd" test is case-sensitive, and other keys are ignored.
      If sMapName.EndsWith(".mxd") Then ' it was map name, so add it
        Dim mapNode As TreeNode
        ' A map node is looked up by its key, so a repeated map name adds its children under the
        ' existing node.
        If Me.tvwAssociations.Nodes.ContainsKey(sMapName) Then
          mapNode = Me.tvwAssociations.Nodes.Item(sMapName)
        Else
          mapNode = Me.tvwAssociations.Nodes.Add(sMapName, sMapName)
        End If
        ' Names are not trimmed, so a value such as "x, y" gives the children "x" and " y".
        For Each name As String In pDictEntry.Value.ToString.Split(",".ToCharArray)
          mapNode.Nodes.Add(name)
        Next
      End If
    Next
    Me.tvwAssociations.EndUpdate()
    ' Runs after EndUpdate so every child is visible once drawing resumes.
    Me.tvwAssociations.ExpandAll()
  End Sub

#End Region

End Class
