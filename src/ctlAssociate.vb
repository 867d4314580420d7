' Lets the user link map documents to task assistant workflow files, and keeps those links in a
' ConfigParameters store: each key is a map file name and each value is a comma-separated list of
' workflow paths. Init must run first, because it hands over the store, fills the map list from it
' and prefills the map box from a running process's window title. Associate, Remove, Remove All
' and Import all edit the store and then call LoadAssociations and EnableButtons to rebuild both
' lists. Workflow paths under a Documents and Settings folder go through ShortPathWorkflow before
' they are compared, so a long and a short spelling of the same folder match.
Imports Esri.Apf.Common.Config
Imports System.Windows.Forms
Imports System.Text
Imports System.Runtime.InteropServices
Imports Esri.Apf.Common.IO
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo
Public Class ctlAssociate

    ''' <summary>
    ''' Win32 GetShortPathName declared through DllImport. The empty body never runs, because calls
    ''' go to kernel32. It returns the length written to ShortPath, or 0 on failure.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetShortPathName", CharSet:=CharSet.Auto, SetLastError:=True)> _
       Public Shared Function GetShortPathName(ByVal longPath As String, <MarshalAs(UnmanagedType.LPTStr)> _
       ByVal ShortPath As StringBuilder, <MarshalAs(UnmanagedType.U4)> _
       ByVal bufferSize As Integer) As Integer
        'Nothing to do
    End Function

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private mbPaintLine As Boolean = True
    ''' <summary>
    ''' Association store passed in by Init and shared with the caller. Every list, button and
    ''' handler reads or edits it, so Init must run before any of them.
    ''' </summary>
    Private mpParams As ConfigParameters
    Private msCurrentWorkflow As String
    ''' <summary>
    ''' Stored flags that the property setters apply, and that the Load handler applies again.
    ''' </summary>
    Private mbAllowImportExport As Boolean = False
    Private mbAllowClose As Boolean = False

    Public Event OnClose()

    ''' <summary>
    ''' Must be called before the user acts, since every handler uses mpParams. A Nothing workflow
    ''' string throws on Length inside the Try, and the Catch then clears both boxes and restores
    ''' the generic tooltips.
    ''' </summary>
    Public Sub Init(ByVal pParams As ConfigParameters, _
                           ByVal sCurrentWorkflow As String)

        mpParams = pParams
        msCurrentWorkflow = sCurrentWorkflow

        'set all inputs
        LoadAssociations()
        btnRemove.Enabled = False

        Try

            edtMXD.Text = GetNameOfMXD()
            ToolTip1.SetToolTip(edtMXD, edtMXD.Text)

            If msCurrentWorkflow.Length > 0 Then
                edtWorkflow.Text = msCurrentWorkflow
                ToolTip1.SetToolTip(edtWorkflow, edtWorkflow.Text)
            Else
                edtWorkflow.Text = ""
                ToolTip1.SetToolTip(edtWorkflow, "")
            End If

            ' Preselects the running document's map only if it is already a key in the store.
            ' GetNameOfMXD returns a name without a folder, like the list entries.
            If edtMXD.Text.Length > 0 And lstMXD.Items.Contains(edtMXD.Text) Then
                lstMXD.SelectedIndices.Clear()
                lstMXD.SelectedIndices.Add(lstMXD.Items.IndexOf(edtMXD.Text))
            End If
            EnableButtons()

            ReposLabels()

        Catch ex As Exception
            edtMXD.Text = ""
            edtWorkflow.Text = ""
            ToolTip1.SetToolTip(edtMXD, My.Resources.sAssociateMXDTooltip)
            ToolTip1.SetToolTip(edtWorkflow, My.Resources.sAssociateWorkflowTooltip)
        End Try
    End Sub

    ''' <summary>
    ''' Setting this calls Refresh, so the separator line appears or disappears at once.
    ''' </summary>
    Public Property PaintLine() As Boolean
        Get
            Return mbPaintLine
        End Get
        Set(ByVal Value As Boolean)
            mbPaintLine = Value
            Refresh()
        End Set

    End Property

    ''' <summary>
    ''' Lays the bottom buttons out from right to left, starting at the close button, with 6-pixel
    ''' gaps. For example, Close at x 400 with 75-pixel buttons puts Remove at 319 and Remove All at
    ''' 238. When Close is hidden, Remove takes its spot.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return mbAllowClose
        End Get
        Set(ByVal Value As Boolean)
            mbAllowClose = Value
            Me.btnClose.Visible = mbAllowClose
            Dim iSpace As Integer = 6
            If btnClose.Visible = True Then
                Me.btnRemove.Location = New Point(btnClose.Location.X - Me.btnRemove.Width - iSpace, btnRemove.Location.Y)
                Me.btnRemoveAll.Location = New Point(btnRemove.Location.X - Me.btnRemoveAll.Width - iSpace, btnRemove.Location.Y)
            Else
                Me.btnRemove.Location = New Point(btnClose.Location.X, btnRemove.Location.Y)
                Me.btnRemoveAll.Location = New Point(btnRemove.Location.X - Me.btnRemoveAll.Width - iSpace, btnRemove.Location.Y)
            End If

        End Set
    End Property

    Public Property AllowImportExport() As Boolean
        Get
            Return mbAllowImportExport
        End Get
        Set(ByVal Value As Boolean)
            mbAllowImportExport = Value
            btnImport.Visible = mbAllowImportExport
            btnExport.Visible = mbAllowImportExport
        End Set

    End Property
    ''' <summary>
    ''' Reapplies both stored flags, so visibility and button layout match them even if the setters
    ''' never ran.
    ''' </summary>
    Private Sub ctlAssociate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AllowImportExport = mbAllowImportExport
        AllowClose = mbAllowClose

        ' Moves the workflow box to 6 pixels right of its label while keeping its right edge
        ' fixed. The map box then gets the same left edge and width.
        Dim iSpace As Integer = 6
        Dim iTempRight As Integer = edtWorkflow.Right
        edtWorkflow.Left = lblWorkflow.Right + iSpace
        edtMXD.Left = edtWorkflow.Left
        edtWorkflow.Width = iTempRight - edtWorkflow.Left
        edtMXD.Width = edtWorkflow.Width
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        RaiseEvent OnClose()
    End Sub
    ''' <summary>
    ''' Adds the pair of map file name and workflow short path. The checks run in order: both boxes
    ''' filled, the file is a task assistant workflow, then the map's current list does not already
    ''' hold it.
    ''' </summary>
    Private Sub btnAssociate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssociate.Click
        'need to verify that workflow and mxd are set
        If edtMXD.Text.Length = 0 Then
            MsgBox(My.Resources.sAssociateMXDError, MsgBoxStyle.Information, My.Resources.sAssociateCaption)
            Exit Sub
        End If
        If edtWorkflow.Text.Length = 0 Then
            MsgBox(My.Resources.sAssociateWorkflowError, MsgBoxStyle.Information, My.Resources.sAssociateCaption)
            Exit Sub
        End If

        Dim sWorkflow As String = edtWorkflow.Text

        'check if is tam file
        Dim wkRdr As New WorkflowReader

        Me.Cursor = Cursors.WaitCursor
        Try
            If Not wkRdr.IsTAMWorkflowFile(sWorkflow) Then
                MsgBox(My.Resources.sAssociateErrror2, MsgBoxStyle.Information, My.Resources.sAssociateCaption)
                Exit Sub
            End If
            'check validity of values
            Dim sShortWorkflow As String = ShortPathWorkflow(Workflow)
            Dim sMXD As String = MXD
            'Check if the mxd is already associated with the workflow
            Dim bFound As Boolean = False
            Dim sTempWorkflow As String
            Dim bDialogResult As MsgBoxResult
            Dim sList As String = ""

            ' Stored workflows are shortened and both sides lower-cased, so a long or short
            ' spelling, or a different letter case, of the same path counts as a duplicate.
            If mpParams.HasParameter(sMXD) Then
                sList = mpParams.RawParameters(sMXD).ToString
                Dim sWorkflows() As String = sList.Split(",".ToCharArray())
                For Each sTempWorkflow In sWorkflows
                    sTempWorkflow = ShortPathWorkflow(sTempWorkflow.Trim)
                    If sShortWorkflow.ToLower.CompareTo(sTempWorkflow.ToLower) = 0 Then
                        bFound = True
                    End If
                Next
            End If

            'add mxd & workflow to list of items
            bDialogResult = MsgBoxResult.Yes
            If bFound Then
                MsgBox(My.Resources.sAssociateError, MsgBoxStyle.Information, My.Resources.sAssociateCaption)
                Exit Sub
            End If

            ' The key is MXD, which is the map name without a folder and with a lower-case .mxd
            ' extension. The value is the short path.
            Dim tempDic As New Specialized.HybridDictionary
            tempDic.Add(sMXD, sShortWorkflow)
            mpParams.Add(tempDic)

            ' Rebuilding the list reselects the first map and refreshes its workflows.
            LoadAssociations()
            EnableButtons()
        Catch ex As ApplicationException
            MsgBox(My.Resources.sWorkflowLoadError & " " & ex.Message, MsgBoxStyle.Exclamation, _
                               String.Format(My.Resources.sWorkflowLoadErrorCaption, sWorkflow))
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.sWorkflowLoadError2, sWorkflow), MsgBoxStyle.Exclamation, _
                        String.Format(My.Resources.sWorkflowLoadErrorCaption, sWorkflow))
        Finally
            ' The Finally block runs on the early Exit Sub paths inside the Try too, so the wait
            ' cursor is reset there as well.
            Me.Cursor = Cursors.Default
        End Try


    End Sub
    Private Sub btnMxD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMxD.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = My.Resources.sOpenDocArcMapFilter
        OpenFileDialog1.Title = My.Resources.sAssociateChooseMXDCaption

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            edtMXD.Text = OpenFileDialog1.FileName
            ToolTip1.SetToolTip(edtMXD, OpenFileDialog1.FileName)
        End If

    End Sub
    Private Sub btnWorkflow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWorkflow.Click

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = My.Resources.sOpenDocTAMFilter
        OpenFileDialog1.Title = My.Resources.sAssociateChooseWorkflowCaption
        ' Starts in the folder last used for a workflow and records the new one afterwards. The
        ' folder is held in TaskAssistantControlGlobal, so it is shared beyond this control.
        OpenFileDialog1.InitialDirectory = TaskAssistantControlGlobal.LastUsedWorkflowPath

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            edtWorkflow.Text = OpenFileDialog1.FileName
            ToolTip1.SetToolTip(edtWorkflow, OpenFileDialog1.FileName)
            TaskAssistantControlGlobal.LastUsedWorkflowPath = Esri.Apf.Common.IO.FileName.GetPathFromFile(OpenFileDialog1.FileName, False)
        End If

    End Sub

    ''' <summary>
    ''' Fills lstWorkflows with the focused map's workflows in short form, each with a trailing
    ''' space. btnRemove_Click looks items up with that same space added, so both must change
    ''' together. EnableButtons also runs first, so Remove is disabled when the selection is cleared
    ''' and the handler exits early.
    ''' </summary>
    Private Sub lstMXD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMXD.SelectedIndexChanged
        'load associated workflows
        EnableButtons()
        If lstMXD.SelectedIndex < 0 Then Exit Sub

        Dim sMXD As String = lstMXD.Items(lstMXD.SelectedIndex).ToString()

        ToolTip1.SetToolTip(lstMXD, sMXD)
        ToolTip1.SetToolTip(lstWorkflows, "")
        lstWorkflows.Items.Clear()

        Dim sWorkflow As String
        If mpParams.HasParameter(sMXD) Then
            Dim sList As String = mpParams.RawParameters(sMXD).ToString
            Dim sWorkflows() As String = sList.Split(",".ToCharArray())
            For Each sWorkflow In sWorkflows
                lstWorkflows.Items.Add(ShortPathWorkflow(sWorkflow.Trim) & " ")
            Next
        End If

        EnableButtons()
    End Sub

    Private Sub lstWorkflows_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstWorkflows.SelectedIndexChanged
        EnableButtons()
        If lstWorkflows.SelectedIndex < 0 Then Exit Sub
        Dim sWorkflow As String = lstWorkflows.Items(lstWorkflows.SelectedIndex).ToString()
        ToolTip1.SetToolTip(lstWorkflows, sWorkflow)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Dim iIdx As Integer
        Dim sMXD As String
        Dim iIdx2 As Integer
        Dim sWorkflows As String
        If lstMXD.SelectedIndices.Count < 0 Then Exit Sub

        ' lstWorkflows shows only the workflows of the focused map. Every selected map keeps its
        ' own workflows less the ones selected there.
        For iIdx = 0 To lstMXD.SelectedIndices.Count - 1
            ' SelectedIndices holds list positions, so each one is turned back into its map key.
            iIdx2 = lstMXD.SelectedIndices(iIdx)
            sMXD = lstMXD.Items(iIdx2).ToString()
            sWorkflows = ""
            If lstWorkflows.SelectedIndices.Count > 0 Then
                ' Rebuilds the map's list from its unselected workflows, so the kept entries are
                ' stored in their short-path form. If no workflow is selected, or none is left, the
                ' list stays empty and the whole map entry is removed.
                For Each sWorkflow As String In mpParams.RawParameters(sMXD).ToString.Split(","c)
                    Dim sShortWorkflow As String = ShortPathWorkflow(sWorkflow.Trim)
                    If Not lstWorkflows.SelectedItems.Contains(sShortWorkflow & " ") Then
                        If sWorkflows.Length = 0 Then
                            sWorkflows = sShortWorkflow
                        Else
                            sWorkflows &= "," & sShortWorkflow
                        End If
                    End If
                Next
            End If
            'remove record
            If sWorkflows.Length > 0 Then
                'replace with val
                Dim tempDic As New Specialized.HybridDictionary
                tempDic.Add(sMXD, sWorkflows)
                mpParams.Replace(tempDic)
            Else
                mpParams.Remove(sMXD)
            End If
        Next
        ' LoadAssociations resets the selection to the first map, so the focused map is remembered
        ' and reselected if it still has an entry.
        sMXD = lstMXD.Items(lstMXD.SelectedIndex).ToString()
        LoadAssociations()
        EnableButtons()
        If sMXD.Length > 0 And lstMXD.Items.Contains(sMXD) Then
            lstMXD.SelectedIndices.Clear()
            lstMXD.SelectedIndices.Add(lstMXD.Items.IndexOf(sMXD))
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Only keys shown in lstMXD, which are those ending in .mxd, are
    ''' removed; any other keys in the store are left alone.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        If MsgBox(My.Resources.sAssociateRemoveAll, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Resources.sAssociateCaption) = MsgBoxResult.Yes Then
            'Cannot change list inside an iteration
            Dim sValue As String
            For Each sValue In lstMXD.Items
                mpParams.Remove(sValue)
            Next
            LoadAssociations()
            EnableButtons()
        End If
    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        ReposLabels()
    End Sub

    ''' <summary>
    ''' Opens the import/export form on the live store with False as its second argument, where
    ''' import passes True.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Try
            Dim frmI As New frmImportExportAssociations(mpParams, False)
            frmI.ShowDialog()

            frmI = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click



        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = My.Resources.sAssociationFilter
        OpenFileDialog1.Title = My.Resources.sAssociationFileOpenCaption
        OpenFileDialog1.InitialDirectory = "c:\"

        Dim sImportFilePath As String = ""

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            sImportFilePath = OpenFileDialog1.FileName
        End If

        If sImportFilePath.Length = 0 Then Exit Sub

        ' Refuses files inside either task assistant folder, matched as a case-insensitive prefix
        ' of the file's folder.
        Dim sPath As String = System.IO.Path.GetDirectoryName(sImportFilePath)
        If sPath.ToLower.StartsWith(TAMCommon.AllUsersTAMPath.ToLower) Or _
            sPath.ToLower.StartsWith(TAMCommon.CurrentUserTAMPath.ToLower) Then
            MsgBox(String.Format(My.Resources.sImportAssociationsFolderError, sPath), MsgBoxStyle.Exclamation, _
                        My.Resources.sImportAssocationsCaption)
            Exit Sub
        End If

        Dim sError As String = ""
        Dim pImportedParams As ConfigParameters = Nothing

        ' A read that throws leaves pImportedParams as Nothing, so both a failed read and an empty
        ' file end in the same error message.
        Try
            pImportedParams = ConfigParameters.ReadFromXMLFile("Associations", _
                                                               sImportFilePath)
        Catch ex As Exception

        End Try

        If pImportedParams Is Nothing Then
            sError = String.Format(My.Resources.sAssociationFileImportError, sImportFilePath)
        ElseIf pImportedParams.RawParameters.Count = 0 Then
            sError = String.Format(My.Resources.sAssociationFileImportError, sImportFilePath)
        End If

        If sError.Length > 0 Then
            MsgBox(sError, MsgBoxStyle.Exclamation, My.Resources.sAssociationFileOpenErrorCaption)
            pImportedParams = Nothing
            Exit Sub
        End If

        'Have entries, show values in all same dialog with checkbox
        'to determine what to import
        Dim frmTemp As New frmImportExportAssociations(pImportedParams, True)

        frmTemp.ShowDialog()

        ' The form reports the entries the user checked; Nothing means nothing is imported.
        If frmTemp.SelectedItems Is Nothing Then
            pImportedParams = Nothing
            Exit Sub
        End If

        pImportedParams = Nothing
        'Import workflow with same key - add
        For Each de As DictionaryEntry In frmTemp.SelectedItems.RawParameters
            Dim sKey As String = de.Key.ToString

            'If has key, does it have same workflow - test short path, then add
            If mpParams.HasParameter(sKey) Then
                'Add to collection, then and to key
                Dim sTemp As String = mpParams.RawParameters.Item(sKey).ToString
                Dim sWorkflows() As String = sTemp.Split(",".ToCharArray)
                Dim sngleWkFlow As String
                Dim strColExisting As New Specialized.StringCollection
                For Each sngleWkFlow In sWorkflows
                    sngleWkFlow = ShortPathWorkflow(sngleWkFlow.Trim)
                    strColExisting.Add(sngleWkFlow)
                Next

                ' Builds the union of the two lists in short form, compared case-sensitively.
                ' Existing entries keep their order and come first, then new ones not already
                ' present. For example, existing a,b plus imported b,c gives a,b,c. Existing
                ' entries are rewritten in short form.
                sTemp = frmTemp.SelectedItems.RawParameters.Item(sKey).ToString
                sWorkflows = sTemp.Split(",".ToCharArray)
                Dim sngleNewWkFlow As String
                For Each sngleWkFlow In sWorkflows
                    sngleNewWkFlow = ShortPathWorkflow(sngleWkFlow.Trim)
                    If Not strColExisting.Contains(sngleNewWkFlow) Then
                        strColExisting.Add(sngleNewWkFlow)
                    End If
                Next


                'Build workflows
                sTemp = ""
                Dim sWkFlow As String
                For Each sWkFlow In strColExisting
                    If sTemp.Length = 0 Then
                        sTemp = sWkFlow.Trim()
                    Else
                        sTemp &= "," & sWkFlow.Trim
                    End If
                Next

                'Add workflows to existing key
                Dim tempDic As New Specialized.HybridDictionary
                tempDic.Add(sKey, sTemp)
                mpParams.Replace(tempDic)

            Else
                'add to collection
                Dim tempDic As New Specialized.HybridDictionary
                ' A map new to the store takes the imported value unchanged, without shortening.
                tempDic.Add(sKey, de.Value.ToString)
                mpParams.Add(tempDic)
            End If

        Next

        LoadAssociations()
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Draws a gray line with a white one a pixel below it, halfway between Panel1's bottom and the
    ''' Remove button's top. The line is inset at least 5 pixels from both sides. For example,
    ''' Panel1 ending at 200 and Remove at 220 gives y 210.
    ''' </summary>
    Private Sub ctlAssociate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If mbPaintLine = False Then Exit Sub

        'draw line between general options and specific options
        Dim pen As New Pen(Drawing.Color.Gray, 1)
        Dim iX1 As Integer
        Dim iY1 As Integer
        If 5 > DockPadding.Left Then
            iX1 = 5
        Else
            iX1 = DockPadding.Left
        End If
        iY1 = Panel1.Top + Panel1.Height
        iY1 += (btnRemove.Top - iY1) / 2

        e.Graphics.DrawLine(pen, iX1, iY1, ClientRectangle.Width - iX1, iY1)
        pen.Dispose()
        pen = Nothing

        pen = New Pen(Drawing.Color.White, 1)
        e.Graphics.DrawLine(pen, iX1, iY1 + 1, ClientRectangle.Width - iX1, iY1 + 1)
        pen.Dispose()
        pen = Nothing


    End Sub
#Region "private helper functions"
    ''' <summary>
    ''' Ensures a lower-case .mxd extension. For example, C:\maps\Roads.MXD becomes
    ''' C:\maps\Roads.mxd, and Roads becomes Roads.mxd. Only the first .mxd match is rewritten.
    ''' </summary>
    Private Property MXDWithPath() As String
        Get
            Dim sMXD As String = edtMXD.Text()
            'Do we have extension? (in any case; it is stored in lower case, as AutoLoadWorkflows looks it up)
            Dim idx As Integer = sMXD.ToLower.IndexOf(".mxd")
            If idx < 0 Then sMXD &= ".mxd" Else sMXD = sMXD.Remove(idx, 4).Insert(idx, ".mxd")
            Return sMXD
        End Get
        Set(ByVal Value As String)
            edtMXD.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Drops the folder, so C:\maps\Roads.MXD yields Roads.mxd, the form used as the store key. The
    ''' setter writes the text box directly.
    ''' </summary>
    Private Property MXD() As String
        Get
            Dim sMXD As String = MXDWithPath()
            'need to remove the path
            ' Split as AutoLoadWorkflows splits the map it is given, on every platform.
            Return IO.Path.GetFileName(sMXD)
        End Get
        Set(ByVal Value As String)
            edtMXD.Text = Value
        End Set
    End Property

    Private Property Workflow() As String
        Get
            Return edtWorkflow.Text
        End Get
        Set(ByVal Value As String)
            edtWorkflow.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the first running process whose name matches sArcMapProcess, ignoring case, and
    ''' rebuilds the document name from its main window title split on hyphens. The last two pieces
    ''' are dropped and the rest rejoined with hyphens, so the title a-b.mxd - X - Y gives a-b.mxd.
    ''' With fewer than three pieces only the first is kept. Returns an empty string when no process
    ''' matches.
    ''' </summary>
    Private Function GetNameOfMXD() As String

        Dim oProcessArray() As Process = Process.GetProcesses()
        Dim oProcess As Diagnostics.Process
        Dim sMXD As String = ""
        Dim sTemp() As String
        For Each oProcess In oProcessArray
            If String.Compare(oProcess.ProcessName, My.Resources.sArcMapProcess, True) = 0 Then

                sTemp = Split(oProcess.MainWindowTitle, "-")

                'Concatenate to get filename
                'could have mxd that has - in it...
                If sTemp.Length < 3 Then
                    sMXD = sTemp(0).Trim
                Else
                    Dim i As Integer
                    For i = 0 To sTemp.Length - 3
                        If i = 0 Then
                            sMXD = sTemp(i)
                        Else
                            sMXD &= "-" & sTemp(i)
                        End If
                    Next
                End If


                If sMXD.IndexOf(".mxd") < 0 Then
                    sMXD &= ".mxd"
                End If
                Exit For
            End If
        Next
        Return sMXD.Trim()
    End Function

    ''' <summary>
    ''' Lists only keys ending in lower-case .mxd, trimmed. Selecting item 0 raises
    ''' SelectedIndexChanged, which refills the lstWorkflows list that was just cleared. With no
    ''' such keys, both lists stay empty.
    ''' </summary>
    Private Sub LoadAssociations()
        lstMXD.Items.Clear()
        lstWorkflows.Items.Clear()
        Dim de As DictionaryEntry
        For Each de In mpParams.RawParameters
            If de.Key.ToString.EndsWith(".mxd") Then
                lstMXD.Items.Add(de.Key.ToString.Trim())
            End If
        Next
        If lstMXD.Items.Count > 0 Then
            lstMXD.SelectedIndices.Clear()
            'select first item
            lstMXD.SelectedIndices.Add(0)
        End If
    End Sub

    ''' <summary>
    ''' Remove needs a selected map. Import and Export are only changed when allowed, and Export
    ''' also needs at least one listed map.
    ''' </summary>
    Private Sub EnableButtons()
        If lstMXD.SelectedIndex < 0 Then
            btnRemove.Enabled = False
        Else
            btnRemove.Enabled = True
        End If

        If mbAllowImportExport = True Then
            btnExport.Enabled = lstMXD.Items.Count > 0
            btnImport.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Keeps the workflows label 12 pixels right of the splitter after it moves.
    ''' </summary>
    Private Sub ReposLabels()
        lblWorkflows.Left = Splitter1.Left + 12
    End Sub

    ''' <summary>
    ''' Acts only when the path contains Documents and Settings after its first character. It then
    ''' replaces the directory with its Win32 short form from GetShortPathName and keeps the long
    ''' file name. On a 0 return, or for any other path, the input comes back unchanged. The
    ''' 1024-character buffer bounds the short directory.
    ''' </summary>
    Private Function ShortPathWorkflow(ByVal sWorkflow As String) As String
        If sWorkflow.IndexOf("Documents and Settings") > 0 Then

            Dim sPath As New StringBuilder(1024)

            'Separate into dir and file
            Dim iFileReturn As Integer
            Dim sDir As String
            sDir = IO.Path.GetDirectoryName(sWorkflow)
            Dim sFile As String = IO.Path.GetFileName(sWorkflow)

            iFileReturn = GetShortPathName(sDir, sPath, 1024)
            If iFileReturn <> 0 Then

                Return sPath.ToString & "\" & sFile
            End If
        End If
        Return sWorkflow
    End Function
#End Region

End Class
