Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.IO

Imports Esri.Apf.Common.CommonUtils
Imports Esri.Apf.Common.IO
Imports Esri.Apf.Common.XML.XMLSupport
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports System.Drawing.Drawing2D


Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl

#Region "local data"
#Region "Module Level Variables"
#End Region
#End Region


#Region "private data"
#End Region

#Region "Data Access"

#End Region

#Region "Workflow Management"
    ''' <summary>
    ''' Reads the specified workflow file
    ''' </summary>
    ''' <param name="sFile">string containing the full path to the workflow file</param>
    ''' <param name="bAppend">Boolean indicating whether or not the workflow contents should be appended to previously read workflow</param>
    ''' <remarks></remarks>
    Private Sub ReadWorkflowFromFile(sFile As String, bAppend As Boolean)
        Log("ReadWorkflowFromFile - Begin")
        If Not (File.Exists(sFile)) Then
            MsgBox(String.Format(My.Resources.sWorkflowReadError, sFile), MsgBoxStyle.Exclamation, My.Resources.sWorkflowReadErrorCaption)
            RemoveFromMRUList(sFile)
            Exit Sub
        End If

        'read first node element in workflow xml; the name of this node should be treated as the workflow name
        Dim sWorkflowName As String = mWorkflowReader.ReadFirstNode(sFile)

        'check if there is a style file located in the same folder as the workflow file 
        'designer will automatically read it. the user profile specifies whether end-users should also read styles (style file should sit in the same folder as the workflow file)
        Log("ReadWorkflowFromFile - checking for style file")
        Dim sStyleFile As String
        ' The style file sits beside the workflow with the same base name, so C:\flows\Edit.xml is
        ' paired with C:\flows\Edit plus "." and StyleManager.TaskManagerStyleExt.
        ' WriteWorkflowToFile builds the same path, so a saved workflow finds its styles again on
        ' reopen.
        sStyleFile = System.IO.Path.GetDirectoryName(sFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(sFile) & "." & StyleManager.TaskManagerStyleExt
        ' Stays True unless design mode changes it, so outside design mode the styles from the
        ' file always replace existing styles of the same name.
        Dim bOverwrite As Boolean = True
        Dim bFoundStyleFile As Boolean = File.Exists(sStyleFile)
        If bFoundStyleFile Then
            Dim pNewStepInfoStyles As IList
            Dim bDisplayCustomStyleOverwriteForm As Boolean = False


            ' Any failure while reading or comparing styles is swallowed. Loading then continues
            ' with no dialog and bOverwrite as already set.
            Try
                'do we have to ask user what to do? Only have to check if in designer mode and enduser is to read style files as needed
                If Me.Mode = enumTAMode.modeDesign Then
                    If (mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.ProcessSeparately) Then
                        ' Only the presence of "OverwriteStyles" is tested, not its value. Once
                        ' the user has ticked "do not show again", the comparison and dialog are
                        ' skipped and bOverwrite stays True.
                        If Not mpCurrentUserProfile.UserParams(False).HasParameter("OverwriteStyles") Then
                            pNewStepInfoStyles = ReadWriteStepInfoStyle.ReadStylesFromFile(sStyleFile)
                            'determine if we need to process the new style file separately
                            'find out if there are existing styles with the same name but different style properties
                            If pNewStepInfoStyles IsNot Nothing Then
                                If pNewStepInfoStyles.Count > 0 Then
                                    Dim pStyle As StepInfoStyle
                                    Dim pStyleExist As StepInfoStyle
                                    ' A conflict is a style with the same name as an existing one
                                    ' but different properties. The loop visits every style, and
                                    ' one conflict is enough to show the dialog.
                                    For Each pStyle In pNewStepInfoStyles
                                        pStyleExist = mStyleManager.FindStyle(pStyle.Name)
                                        If pStyleExist IsNot Nothing Then
                                            If Not pStyleExist.IsIdentical(pStyle) Then
                                                bDisplayCustomStyleOverwriteForm = True
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Else
                        ' Any action other than OverwriteAll, such as AddNew, keeps existing
                        ' styles.
                        bOverwrite = (mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.OverwriteAll)
                    End If
                End If

            Catch ex As Exception

            End Try

            'Display custom style form if needed
            If bDisplayCustomStyleOverwriteForm Then
                Dim pfrmOverwriteStyles As New frmOverwriteStyles()
                pfrmOverwriteStyles.LoadStylesLabel = String.Format(My.Resources.sLoadStylesWorkflow, sWorkflowName)
                ' Cancelling the dialog ends the whole open before anything is read, leaving the
                ' tree and styles unchanged.
                If pfrmOverwriteStyles.ShowDialog() = DialogResult.OK Then
                    bOverwrite = pfrmOverwriteStyles.OverwriteAllStyles
                    If pfrmOverwriteStyles.DoNotShowDialogAgain Then
                        mpCurrentUserProfile.UserParams(False).RawParameters.Add("OverwriteStyles", True)
                        mpCurrentUserProfile.WriteParams()
                    End If
                    ' The choice becomes the control-wide action. Later opens no longer match
                    ' ProcessSeparately and skip the dialog.
                    If pfrmOverwriteStyles.ApplyToAll Then
                        'In this case, set what we use for this assistant control when behaviour set for wntire assistant control
                        If bOverwrite Then
                            mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.OverwriteAll
                        Else
                            mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.AddNew
                        End If
                    End If

                Else
                    Exit Sub
                End If
            End If
        End If

        Me.Focus()
        Dim bLogEvents = LogEvents

        'in case we are appending, find last node of previously loaded workflow for correcting expand/collapse setting for unsupported workflow elements step node
        Dim tnodeStartOfLoad As TreeNode = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            tvwsteps.BeginUpdate()
            Try
                ' Styles are read and merged before the workflow xml is loaded. In design mode the
                ' merged set is also written back to the custom styles file.
                If bFoundStyleFile Then
                    Log("ReadWorkflowFromFile - reading style file")
                    mStyleManager.ReadStyleFile(sStyleFile, bOverwrite, False)
                    If Me.Mode = enumTAMode.modeDesign Then
                        ReadWriteStepInfoStyle.SaveCustomStylesToFile(mStyleManager.StepInfoStyles)
                    End If
                    mStyleManager.ResetSessionStyleLists()
                    Log("ReadWorkflowFromFile - reading style file finished")
                End If
                If tvwsteps.Nodes.Count > 0 Then
                    If bAppend Then
                        ' Remembers the last root present before appending, so the first root
                        ' added by this load is the one right after it. Existing roots are
                        ' restyled because the style file just read may have replaced their
                        ' styles.
                        tnodeStartOfLoad = tvwsteps.Nodes(tvwsteps.Nodes.Count - 1)
                        For Each node As TreeNode In tvwsteps.Nodes
                            RefreshNodeStyles(node, True)
                        Next
                    End If
                End If
                Log("ReadWorkflowFromFile - now reading loading xml")
                OnBeginLoadWorkflowFile(New WorkflowEventArgs(sFile, bAppend))
                ' Event logging is off only for the duration of the xml load, and the previous
                ' setting is restored afterwards.
                LogEvents = False
                Dim bLoaded As Boolean = mWorkflowReader.LoadWorkflowFile(sFile, bAppend)
                LogEvents = bLogEvents
                ' A file that loaded nothing (an old format not upgraded) becomes neither the
                ' workflow's file nor a recent one.
                If bLoaded Then
                    OnEndLoadWorkflowFile(New WorkflowEventArgs(sFile, bAppend))
                    Log("ReadWorkflowFromFile - reading and loading xml finished")
                    AddToMRUList(sFile)
                End If
            Catch excpt As ApplicationException
                MsgBox(My.Resources.sWorkflowLoadError & " " & excpt.Message, MsgBoxStyle.Exclamation, String.Format(My.Resources.sWorkflowLoadErrorCaption, sFile))
                RemoveFromMRUList(sFile)
                Me.Cursor = Cursors.Default
            Catch excpt As Exception
                MsgBox(String.Format(My.Resources.sWorkflowLoadError2, sFile), MsgBoxStyle.Exclamation, String.Format(My.Resources.sWorkflowLoadErrorCaption, sFile))
                RemoveFromMRUList(sFile)
                Me.Cursor = Cursors.Default
            End Try

            'file load succeeded, look for element-features that could not be loaded

            If Not Mode = enumTAMode.modeViewOnly Then
                Dim pNextStep As StepInfo = Nothing
                Dim iNextRootStep As Int32 = 0

                'did the first root-node being touched contain any unsupported workflow elements?
                'note: for appended workflow, the first unsupported elements node is always located in front of the new workflow and style (not at its end). 
                If tnodeStartOfLoad Is Nothing Then
                    'not appending ... look at root level siblings, find first root-level step
                    If tvwsteps.Nodes.Count > 0 Then
                        pNextStep = CType(tvwsteps.Nodes(0).Tag, StepInfo)
                    End If
                Else
                    'appending ... look for next sibling step being read as start of load operation
                    Dim iRootIdx = tvwsteps.Nodes.IndexOf(tnodeStartOfLoad)
                    Try
                        'test if there is another root node
                        If tvwsteps.Nodes.Count > iRootIdx + 1 Then
                            pNextStep = CType(tvwsteps.Nodes(iRootIdx + 1).Tag, StepInfo)
                            iNextRootStep = iRootIdx + 1
                        End If
                    Catch ex As Exception
                        pNextStep = Nothing 'no more steps, we are at end...next sibling step does not exist
                    End Try
                End If

                'if next step is not nothing, check for unsupported workflow elements
                'since iterator does not return first element, check separately if there are any unsupported elements
                If pNextStep IsNot Nothing Then
                    ' The warning step and the checked step are linked both ways. The warning node
                    ' is inserted at iNextRootStep, so it sits directly before the checked root
                    ' and pushes it down by one. For example, when appending after root 2, the
                    ' warning goes to index 3.
                    If ContainsUnsupportedWorkflowElements(pNextStep) Then
                        'add "special" step node with all the unsupported workflow elements
                        Dim pWorkflowElementsStep As New StepInfo(My.Resources.sWorkflowUnsupportedElementsExist)
                        pWorkflowElementsStep.NodeStyle = StepConfiguration.Instance.StyleManager.WarningStyle
                        If Mode = enumTAMode.modeDesign Then
                            pWorkflowElementsStep.Description.Description = My.Resources.sWorkflowUnsupportedElements & vbNewLine & vbNewLine & My.Resources.sWorkflowUnsupportedElementsDesigner
                        Else
                            pWorkflowElementsStep.Description.Description = My.Resources.sWorkflowUnsupportedElements & vbNewLine & vbNewLine & My.Resources.sWorkflowUnsupportedElementsUser
                        End If


                        'set step to read-only
                        pWorkflowElementsStep.ReadOnly = True
                        If pNextStep IsNot Nothing Then
                            pWorkflowElementsStep.AddLinkedStep(pNextStep)
                            pNextStep.AddLinkedStep(pWorkflowElementsStep)
                        End If

                        'add root step
                        AddStep(pWorkflowElementsStep, Nothing, iNextRootStep)

                        ' In design mode each step with unsupported elements also gets child nodes
                        ' listing them.
                        If Mode = enumTAMode.modeDesign Then ExpandUnsupportedWorkflowElements()
                    End If
                End If
            End If
        Finally
            LogEvents = bLogEvents

            ' Runs even when loading failed. View-only expands everything and shows the first
            ' root. Other modes scroll to the last root; EnsureVisible does not change the
            ' selection.
            If tvwsteps.GetNodeCount(False) > 0 Then

                Dim tnodeSelectThis As TreeNode = Nothing
                If Mode = enumTAMode.modeViewOnly Then
                    tvwsteps.ExpandAll()
                    tnodeSelectThis = tvwsteps.Nodes(0)
                Else
                    For Each tn In tvwsteps.Nodes
                        tnodeSelectThis = tn
                    Next
                End If

                If tnodeSelectThis IsNot Nothing Then
                    tnodeSelectThis.EnsureVisible()
                End If
            End If

            tvwsteps.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try

        Dim bSavedIgnoreEvents = mbIgnoreEvents

        ' mbIgnoreEvents is raised while refreshing and focusing so handlers ignore the events
        ' this causes. It is restored to its saved value, not to False, so a caller that had
        ' already set it keeps its setting.
        Try 'correcting tree refresh issue which occurs sometimes
            mbIgnoreEvents = True
            tvwsteps.Refresh()
            tvwsteps.Focus()
        Catch ex As Exception

        Finally
            mbIgnoreEvents = bSavedIgnoreEvents
        End Try
    End Sub

    ''' <summary>
    ''' Loads a workflow into the tree from the parameter xml
    ''' </summary>
    ''' <param name="tNodeStart">tree node to use as the parent for the loaded workflow. If set to null/Nothing a new root node will be created</param>
    ''' <param name="tNodeSibling">Tree node that will come after the newly loaded tree. If set to null/Nothing new node will be appended to parent node</param>
    ''' <param name="sWorkflowXML">Xml containing a signle workflow.</param>
    ''' <param name="bAppend">Flag indicating whether or not the workflow contents should be appended to any previously loaded workflows</param>
    ''' <remarks></remarks>
    Private Sub ReadWorkflowFromXML(tNodeStart As TreeNode, tNodeSibling As TreeNode, sWorkflowXML As String, bAppend As Boolean)

        ' Any pending cut node is cleared before new nodes are loaded.
        ClearCutNode()

        Try
            Cursor = Cursors.WaitCursor
            tvwsteps.BeginUpdate()
            Dim bLogEvents = LogEvents

            Dim tnodeStartOfLoad As TreeNode = Nothing

            ' Same order as the file load: remember the last root when appending, raise the begin
            ' event, load with event logging off, then raise the end event.
            Try
                If tvwsteps.Nodes.Count > 0 Then
                    If bAppend Then
                        tnodeStartOfLoad = tvwsteps.Nodes(tvwsteps.Nodes.Count - 1)
                    End If
                End If
                OnBeginLoadWorkflowXML(New WorkflowXMLEventArgs(sWorkflowXML, bAppend))
                LogEvents = False
                If tNodeStart Is Nothing AndAlso tNodeSibling Is Nothing Then
                    mWorkflowReader.LoadWorkflowXML(sWorkflowXML, bAppend)
                Else
                    mWorkflowReader.LoadWorkflowXML(tNodeStart, tNodeSibling, sWorkflowXML, bAppend)
                End If
                LogEvents = bLogEvents
                OnEndLoadWorkflowXML(New WorkflowXMLEventArgs(sWorkflowXML, bAppend))
            Catch excpt As ApplicationException
                MsgBox(My.Resources.sWorkflowLoadError & excpt.Message, MsgBoxStyle.Exclamation, My.Resources.sWorkflowLoadErrorCaption2)
            Catch exp As Exception
                MsgBox(My.Resources.sWorkflowLoadError3, MsgBoxStyle.Exclamation, My.Resources.sWorkflowLoadErrorCaption2)
            Finally
                LogEvents = bLogEvents
            End Try

            'file load succeeded, look for element-features that could not be loaded
            If Not Mode = enumTAMode.modeViewOnly Then

                'did the first root-node being touched contain any unsupported workflow elements?
                'note: for appended workflow, the first unsupported elements node is always located in front of the new workflow and style (not at its end). 

                Dim pNextStep As StepInfo = Nothing
                Dim iNextRootStep As Int32 = 0
                If tnodeStartOfLoad Is Nothing Then
                    'not appending ... look at root level siblings, find first root-level step
                    If tvwsteps.Nodes.Count > 0 Then pNextStep = CType(tvwsteps.Nodes(0).Tag, StepInfo)
                Else
                    'appending ... look for next sibling step being read as start of load operation
                    Dim iRootIdx = tvwsteps.Nodes.IndexOf(tnodeStartOfLoad)
                    ' When no root follows the remembered node, the index is out of range and the
                    ' catch leaves pNextStep as Nothing.
                    Try
                        'test if there is another root node
                        pNextStep = CType(tvwsteps.Nodes(iRootIdx + 1).Tag, StepInfo)
                        iNextRootStep = iRootIdx + 1
                    Catch exCurrent As Exception
                        pNextStep = Nothing 'no more steps, we are at end...next sibling step does not exist
                    End Try
                End If

                'test is next step is not nothing... if there are any unsupported nodes
                'call method only if we found the step (if nothing then we are at end of xml / or wrong xml)
                If pNextStep IsNot Nothing Then
                    If ContainsUnsupportedWorkflowElements(pNextStep) Then

                        'add "special" step node with all the unsupported workflow elements
                        Dim pWorkflowElementsStep As New StepInfo(My.Resources.sWorkflowUnsupportedElementsExist)
                        pWorkflowElementsStep.NodeStyle = StepConfiguration.Instance.StyleManager.WarningStyle
                        If Me.Mode = enumTAMode.modeDesign Then
                            pWorkflowElementsStep.Description.Description = My.Resources.sWorkflowUnsupportedElements & vbNewLine & vbNewLine & My.Resources.sWorkflowUnsupportedElementsDesigner
                        Else
                            pWorkflowElementsStep.Description.Description = My.Resources.sWorkflowUnsupportedElements & vbNewLine & vbNewLine & My.Resources.sWorkflowUnsupportedElementsUser
                        End If
                        pWorkflowElementsStep.ReadOnly = True
                        If pNextStep IsNot Nothing Then 'add step dependency
                            pWorkflowElementsStep.AddLinkedStep(pNextStep)
                            pNextStep.AddLinkedStep(pWorkflowElementsStep)
                        End If

                        AddStep(pWorkflowElementsStep, Nothing, iNextRootStep)

                        'if un designer, expand unsupported elements node when loading a single xml
                        If Mode = enumTAMode.modeDesign Then ExpandUnsupportedWorkflowElements()
                    End If
                End If

            End If

        Finally
            If tvwsteps.GetNodeCount(False) > 0 Then

                Dim tnodeSelectThis As TreeNode = Nothing
                If Mode = enumTAMode.modeViewOnly Then
                    tvwsteps.ExpandAll()
                    tnodeSelectThis = tvwsteps.Nodes(0)
                Else
                    For Each tn In tvwsteps.Nodes
                        tnodeSelectThis = tn
                    Next
                End If

                If tnodeSelectThis IsNot Nothing Then
                    tnodeSelectThis.EnsureVisible()
                End If
            End If

            tvwsteps.EndUpdate()
            Cursor = Cursors.Default
        End Try

        Dim bSavedIgnoreEvents = mbIgnoreEvents

        Try 'correcting tree refresh issue which occurs sometimes
            mbIgnoreEvents = True
            tvwsteps.Refresh()
            tvwsteps.Focus()
        Catch ex As Exception

        Finally
            mbIgnoreEvents = bSavedIgnoreEvents
        End Try

        ' Loading from XML always marks the workflow as changed. Loading from a file does not
        ' touch mbIsDirty.
        mbIsDirty = True
    End Sub

    Private Function ContainsUnsupportedWorkflowElements(ipStartStep As StepInfo) As Boolean
        Dim bContainsUnsupportedWorkflowElements As Boolean = False

        ' Without a host, edit templates are assumed to be in use and classic snapping is not.
        Dim icStep = Steps(ipStartStep)
        Dim bUseClassicSnapping As Boolean = False
        Dim bUsingEditTemplates As Boolean = True
        If Not (mHost Is Nothing) Then
            bUseClassicSnapping = mHost.UsingClassicSnapping
            bUsingEditTemplates = mHost.UsingEditTemplates
        End If

        Dim tStep As StepInfo
        ' Every step returned by the iterator is tested. The loop does not stop at the first hit,
        ' and the result is True if any step has unsupported elements.
        For Each tStep In icStep
            If tStep.ContainsUnsupportedElements(bUsingEditTemplates, bUseClassicSnapping) Then bContainsUnsupportedWorkflowElements = True
        Next

        Return bContainsUnsupportedWorkflowElements

    End Function

    ''' <summary>
    ''' Collects unsupported workflow elements for each step and creates child notes for each of them
    ''' </summary>
    Private Sub ExpandUnsupportedWorkflowElements()

        ' Covers all steps in the tree, not only those from the latest load.
        Dim icStep = Steps

        Dim bUsingEditTemplates = True
        If Not (mHost Is Nothing) Then
            bUsingEditTemplates = mHost.UsingEditTemplates
        End If

        For Each tStep As StepInfo In icStep
            If tStep.ContainsUnsupportedElements = True Then
                Dim suElements As System.Collections.Specialized.StringCollection = tStep.UnsupportedElements
                ' The step's own style is kept before it is switched to the warning style, and is
                ' given to each element child so the children keep the step's original look.
                Dim tstepStyle As StepInfoStyle = tStep.NodeStyle
                Dim tStepNode = tStep.TreeNode

                'initially set style to warning style
                tStep.NodeStyle = StepConfiguration.Instance.StyleManager.WarningStyle
                RefreshNodeStyles(tStep.TreeNode, False)

                For Each suElement As String In suElements
                    Dim tUEstep As New StepInfo(suElement)
                    tUEstep.ReadOnly = True
                    If Not tstepStyle Is Nothing Then
                        tUEstep.NodeStyle = tstepStyle
                    End If

                    AddStep(tUEstep, tStepNode)
                Next
                tStep.ClearUnsupportedElements(bUsingEditTemplates)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Tests if the name of the workflow file is a valid (present) TAM workflow file
    ''' </summary>
    ''' <param name="sFileName">Full path and name of workflow file</param>
    ''' <returns>True if the file is present, false if not</returns>
    ''' <remarks></remarks>
    Public Function IsTAMWorkflowFile(sFileName As String) As Boolean

        Return mWorkflowReader.IsTAMWorkflowFile(sFileName)

    End Function

    ''' <summary>
    ''' Save the current workflow to the current file
    ''' </summary>
    ''' <param name="bForceSaveAs">If False and saving to a known file then  this method will save to that file. If True, or the current workflow
    ''' is not sourced from a file then get the user to save the XML to a user chosen file</param>
    ''' <remarks>
    ''' Checks TAM Mode and if designer mode then allows a user to save the workflow to disk.
    ''' </remarks>
    Public Sub SaveWorkflow(bForceSaveAs As Boolean, bShowConfirmation As Boolean)
        'Only want a designer to save
        If Mode <> enumTAMode.modeDesign Then
            Exit Sub
        End If

        If tvwsteps.Nodes.Count = 0 Then
            MsgBox(My.Resources.sWorkflowSaveError, MsgBoxStyle.Information, My.Resources.sWorkflowSaveCaption2)
            Exit Sub
        End If

        'See if the current workflow has been saved before, no point getting the user to pick a save location
        'when we already have one. If not then ask the user for a location (Save As...)
        Dim bPreviouslySaved As Boolean = (mCurrentWorkflow.FileName.Length > 0)
        Dim sFile As String
        If bForceSaveAs Or Not bPreviouslySaved Then
            'Get the file location from the user
            Dim pComDlg As New Esri.Apf.Windows.CommonDlgSupport
            pComDlg.InitialFolder = TaskAssistantControlGlobal.LastUsedWorkflowPath
            sFile = Esri.Apf.Windows.CommonDlgSupport.SaveFileAs(ParentForm, My.Resources.sWorkflowSaveAs, Esri.Apf.Windows.CommonDlgSupport.XMLFILEFILTER)

            ' Check that no Esri windows used in Save As Dialog are used on a later call to Esri open function.
            RefreshControlForArcmap()

            Log("SaveWorkflow: User picked '" & sFile & "'")

            ' The chosen folder is remembered as the starting folder for the next workflow dialog.
            If sFile.Length > 0 Then TaskAssistantControlGlobal.LastUsedWorkflowPath = FileName.GetPathFromFile(sFile, False)
        Else
            'flag is not set, the user hasn't specified save as, and have a workflow file previously saved or opened
            'write to the name of the workflow file used.
            sFile = mCurrentWorkflow.FileName
        End If

        ' An empty path ends the save without writing anything.
        If sFile.Length = 0 Then
            Exit Sub
        End If

        ClearCutNode()
        Log("Writing workflow to '" & sFile & "'...")
        ' Passing False for bNoMessages means errors are shown as messages instead of thrown, so
        ' bSuccess reflects the outcome.
        Dim bSuccess As Boolean = WriteWorkflowToFile(sFile, False, True)
        If bSuccess Then mbIsDirty = False

        ' The confirmation appears only on success; failures are already reported by
        ' WriteWorkflowToFile.
        If bShowConfirmation Then
            'Only says if the save was successful if bNoMsgs is False, so checking bSuccess can only happen if False is passed
            If bSuccess Then
                MsgBox(String.Format(My.Resources.sWorkflowSavedMsg, sFile), MsgBoxStyle.Information, My.Resources.sWorkflowSavedCaption)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Method which saves the current workflow to a file. 
    ''' </summary>
    ''' <param name="sWorkflowFile">String with the full file path of file to save workflow to</param>
    Public Sub SaveWorkflow(sWorkflowFile As String)
        'Only want a designer to save
        If Mode <> enumTAMode.modeDesign Then
            Exit Sub
        End If
        ' A Nothing or empty path returns quietly, with no dialog and no message.
        If sWorkflowFile Is Nothing Then
            Exit Sub
        End If
        If sWorkflowFile.Length = 0 Then
            Exit Sub
        End If

        ClearCutNode()
        Log("Writing workflow to '" & sWorkflowFile & "'...")
        If WriteWorkflowToFile(sWorkflowFile, False, True) Then mbIsDirty = False

    End Sub

    ''' <summary>
    ''' Writes the Workflow reprsented by this Task Assistant object to the specified location
    ''' </summary>
    ''' <param name="bDoEvents">Specified whether the write events should be raised</param>
    ''' <param name="bNoMessages">
    ''' If true then no message are generate on error. 
    ''' Otherwise Error message is generated (and method returns False). 
    ''' </param>
    ''' <param name="sFile">Location to save the workflow to</param>
    ''' <returns>True on success, False on failure. Although if bNoMessages is True this will not be returned as exceptions are thrown instead</returns>
    ''' <remarks></remarks>
    Private Function WriteWorkflowToFile(sFile As String, bNoMessages As Boolean, bDoEvents As Boolean) As Boolean
        Dim pWorkflowWriter As New WorkflowWriter(Me)
        Dim bSucceed As Boolean = True
        Try

            Cursor = Cursors.WaitCursor
            If bDoEvents Then OnBeginWriteWorkflowToFile(New WorkflowEventArgs(sFile))
            pWorkflowWriter.WriteWorkflowToFile(sFile)
            Dim sstyleFile As String = System.IO.Path.GetDirectoryName(sFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(sFile) & "." & StyleManager.TaskManagerStyleExt
            ' The styles used by the current workflow are exported next to the workflow file on
            ' every write.
            ReadWriteStepInfoStyle.ExportStylesToFile(CurrentWorkflowStyles, sstyleFile)

            ' Only writes that raise events record the file as the current workflow's file
            ' (OnEndWriteWorkflowToFile, after it puts the previous file in the recent list). A
            ' write with bDoEvents False leaves the target of later saves unchanged.
            If bDoEvents Then
                Dim sDate As String = ""
                Dim sTime As String = ""
                TextFileIO.GetFileInfo(sFile, sDate, sTime)
                mCurrentWorkflow.LastSaved = sDate
                OnEndWriteWorkflowToFile(New WorkflowEventArgs(sFile))
            End If
        Catch ex As ApplicationException
            ' With bNoMessages True the exception is rethrown after the flag is set. In either
            ' case the Finally block restores the cursor.
            bSucceed = False
            If bNoMessages = True Then
                Throw
            Else
                MsgBox(String.Format(My.Resources.sWorkflowWriteError3, ex.Message), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, String.Format(My.Resources.sWorkflowWriteErrorCaption, sFile))
            End If
        Catch ex As Exception
            bSucceed = False
            If bNoMessages = True Then
                Throw
            Else
                MsgBox(String.Format(My.Resources.sWorkflowWriteError4, ex.Message), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, String.Format(My.Resources.sWorkflowWriteErrorCaption, sFile))
            End If
        Finally
            Cursor = Cursors.Default
        End Try

        Return bSucceed
    End Function

    ''' <summary>
    ''' External interface for writing the current workflow to a string
    ''' </summary>
    ''' <param name="tNode">tree node to write workflow to</param>
    ''' <returns>xml string containing workflow</returns>
    Private Function WriteWorkflowToString(tNode As TreeNode) As String
        Dim pWorkflowWriter As New WorkflowWriter(Me)

        Dim sXML As String = ""
        ' A failed write is logged and returns an empty string, so callers get "" rather than an
        ' exception.
        Try
            sXML = pWorkflowWriter.WriteWorkflowToString(tNode, False)

        Catch ex As Exception
            LogException("WriteWorkflowToString :", ex)
        End Try
        Return sXML
    End Function


    Private Sub PrintWorkflowSummary()
        Dim pfrmViewer = New frmTaskAssistantViewer()
        Dim sWorkflowXML As String = WorkflowXML
        Dim sOutput As String
        ' InstallDataPath is concatenated directly, so it must end with a separator. For example,
        ' "C:\Data\" gives "C:\Data\Resources\xslt\TAM_Print.xsl".
        Dim sXSLT As String = TAConfig.Instance.InstallDataPath & "Resources\xslt\TAM_Print.xsl"

        sOutput = mWorkflowReader.ConvertWorkflowXML(sWorkflowXML, sXSLT)

        pfrmViewer.WorkflowText = ""
        pfrmViewer.Refresh()
        pfrmViewer.WorkflowText = sOutput
        pfrmViewer.ForcePrint()

        pfrmViewer = Nothing
    End Sub

#End Region


#Region "Child Node Management"

    ''' <summary>
    ''' Creates a new tree-node from the specified parameter step and adds a node for the specified step as child node to the specified parent node
    ''' </summary>
    ''' <param name="pStep">StepInfo object setting the description for the new node</param>
    ''' <param name="pParentNode">tree-node to set this step as its child node</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Note: this method is used for loading a workflow. For adding a new step at run-time, call AddNewStep method
    ''' </remarks>
    Friend Function AddStep(pStep As StepInfo, pParentNode As TreeNode) As TreeNode
        ' An index of -1 means the node is appended at the end of its collection.
        Return AddStep(pStep, pParentNode, -1)
    End Function

    Friend Function AddStep(pStep As StepInfo, pParentNode As TreeNode, idx As Int32) As TreeNode
        Dim pNewNode As New TreeNode(pStep.Name)
        ' Tag and StepInfo.TreeNode point at each other. Other code casts Tag back to StepInfo, so
        ' every node added here carries its step.
        pNewNode.Tag = pStep

        pStep.TreeNode = pNewNode

        If pParentNode Is Nothing Then
            If idx >= 0 Then
                tvwsteps.Nodes.Insert(idx, pNewNode)
            Else
                tvwsteps.Nodes.Add(pNewNode)
            End If
        Else
            If idx >= 0 Then
                pParentNode.Nodes.Insert(idx, pNewNode)
            Else
                pParentNode.Nodes.Add(pNewNode)
            End If

            'when adding new child node set the tnode style for the parent node unless it is a root node
            'fixes the tn style refresh issue for the parent node when addung the first child node
            If (pParentNode.Nodes.Count = 1) And (Not pParentNode.Parent Is Nothing) Then
                Dim tStep As StepInfo = pParentNode.Tag
                If tStep.NodeStyle Is Nothing Then
                    RefreshNodeStyles(pParentNode, False)
                End If
            End If
        End If

        RefreshNodeStyles(pNewNode, False)

        ' OnNewStep is raised for every node added, including steps created while loading and the
        ' warning and element nodes.
        OnNewStep(New StepEventArgs(pStep))
        Return pNewNode
    End Function

    ''' <summary>
    ''' The new step is placed relative to the current selection.
    ''' </summary>
    Public Function AddNewStep(pStepInfo As StepInfo) As StepInfo
        Return AddNewStep(pStepInfo, tvwsteps.SelectedNode)
    End Function

    Public Function AddNewStep(pStepInfo As StepInfo, pNode As TreeNode) As StepInfo
        ' Outside design mode nothing is added and Nothing is returned.
        If Mode <> enumTAMode.modeDesign Then Return Nothing
        Dim pParentNode As TreeNode = Nothing
        Dim iIdx As Int32 = -1

        'set parent node and create new child node in there
        'if selected node is a child node then the new node will be a child node of the selected node's parent node
        'if selected node is a topmost parent (root) node, the new node will be added at position 0 of the root node list
        If Not pNode Is Nothing Then
            If Not pNode.Parent Is Nothing Then  'selected node is a child node
                pParentNode = pNode.Parent
                iIdx = pParentNode.Nodes.IndexOf(pNode) + 1 'add after selected node
            Else 'selected node is a root node
                pParentNode = pNode
                iIdx = 0 'add at beginning of root nodes
            End If
        End If

        'add new node
        AddStep(pStepInfo, pParentNode, iIdx)

        'select node
        mbIgnoreSelect = True
        SelectedStep = pStepInfo
        mbIgnoreSelect = False

        Return pStepInfo
    End Function


    Public Function AddNewStep(sLabel As String, sDescription As String) As StepInfo
        Dim pStep As New StepInfo(sLabel)
        ' A Nothing or empty description leaves the step's default description unchanged.
        If sDescription IsNot Nothing Then
            If sDescription.Length > 0 Then
                pStep.Description.Description = sDescription
            End If
        End If
        Return AddNewStep(pStep)
    End Function

    ''' <summary>
    ''' Create first root-node
    ''' </summary>
    Private Sub AddNewWorkflowNode()
        If Not Mode = enumTAMode.modeDesign Then Exit Sub
        Dim tnode As TreeNode = AddStep(New StepInfo("Workflow"), Nothing)

        tnode.EnsureVisible()

        mbIgnoreSelect = True
        tvwsteps.SelectedNode = tnode
        mbIgnoreSelect = False

        ' The workflow title is set only when this is the only root node.
        If tvwsteps.Nodes.Count = 1 Then
            mCurrentWorkflow.Title = "Workflow"
        End If
        OnNewWorkflow(New WorkflowEventArgs("", True))
    End Sub

    ''' <summary>
    ''' Create a new node depending on where it is request from and whether a node is currently selected
    ''' </summary>
    ''' <param name="bUseSelectedNode">boolean specifying whether or not new node should be inserted after the currently selected node</param>
    Private Sub AddNewStepNode(bUseSelectedNode As Boolean)
        Dim tParent As TreeNode = Nothing
        Dim iIdx As Int32 = -1
        Dim sNewStepName As String

        If Not Mode = enumTAMode.modeDesign Then Exit Sub
        Dim tnSelected As TreeNode
        ' When bUseSelectedNode is False, the node under the last recorded mouse point is used. If
        ' there is none, the code falls back to the selection.
        If bUseSelectedNode = True Then
            tnSelected = tvwsteps.SelectedNode
        Else
            tnSelected = tvwsteps.GetNodeAt(mptMouse)
        End If

        If tnSelected Is Nothing Then
            ' An empty tree gets a first workflow root instead of a step.
            If tvwsteps.Nodes.Count = 0 Then
                AddNewWorkflowNode()
                Exit Sub
            Else
                If tvwsteps.SelectedNode IsNot Nothing Then
                    tnSelected = tvwsteps.SelectedNode
                Else
                    MsgBox(My.Resources.sNewStepAddError, MsgBoxStyle.Exclamation, My.Resources.sNewStepAddErrorCaption)
                End If
            End If
        End If

        If tnSelected Is Nothing Then Exit Sub

        ' A selected root becomes the parent, and the new step becomes its first child. A selected
        ' child gets the new step as its next sibling.
        If tnSelected.Parent Is Nothing Then
            Dim pStep As StepInfo = CType(tnSelected.Tag, StepInfo)
            If pStep.ReadOnly = True Then
                MsgBox(My.Resources.sNewStepAddError, MsgBoxStyle.Exclamation, My.Resources.sNewStepAddErrorCaption)
                Exit Sub
            End If
            tParent = tnSelected
            sNewStepName = My.Resources.sNewStep
            iIdx = 0
        Else
            tParent = tnSelected.Parent
            sNewStepName = My.Resources.sNewStep
            iIdx = tParent.Nodes.IndexOf(tnSelected) + 1
        End If
        ClearCutNode()
        Dim tNodeStep As TreeNode = AddStep(New StepInfo(sNewStepName), tParent, iIdx)
        If tParent Is Nothing Then OnNewWorkflow(New WorkflowEventArgs(""))
        tNodeStep.EnsureVisible()

        mbIgnoreSelect = True
        tvwsteps.SelectedNode = tNodeStep
        mbIgnoreSelect = False

        ' Label editing starts at once so the user can name the new step.
        tvwsteps.LabelEdit = True
        tvwsteps.SelectedNode.BeginEdit()

    End Sub

#End Region

End Class
