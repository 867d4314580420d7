' Turns a task workflow held in a TreeView into XML text and can save the whole workflow to a
' file. Each public writer replaces the shared StringBuilder msBuf, appends the header, then
' nested root_task and task_step elements, then the footer. WriteWorkflowSteps recurses through
' child nodes and appends to that same buffer, so a public writer must create the buffer before
' calling it. Each step's own properties come from StepInfo.WriteToWorkflowXMLString, given an
' indent string. Without a TaskAssistant, edit templates default to True and a whole-workflow
' write holds only the header and footer.
Option Explicit On
Option Strict On


Imports System
Imports System.Runtime
Imports System.Windows.Forms

Imports System.Text
Imports System.IO
Imports System.Collections.Generic

Imports Esri.Apf
Imports Esri.Apf.Common.Logging
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

Friend Class WorkflowWriter

    ''' <summary>
    ''' Supplies the tree, the workflow item and the edit-template setting; it stays Nothing when
    ''' the parameterless constructor is used.
    ''' </summary>
    Private mta As TaskAssistant = Nothing
    ''' <summary>
    ''' Created anew by each public writer and appended to by the recursion, so one instance builds
    ''' one document at a time.
    ''' </summary>
    Private msBuf As StringBuilder

    Public Sub New()

    End Sub

    Public Sub New(ByVal ta As TaskAssistant)
        mta = ta
    End Sub

    ''' <summary>
    ''' Asks for empty output to be kept, so a workflow with no writable root steps still produces a
    ''' file holding the header and footer. The StreamWriter replaces any existing file at that
    ''' path.
    ''' </summary>
    Public Sub WriteWorkflowToFile(ByVal sFile As String)
        Dim sw As StreamWriter = Nothing
        Try
            ' The XML is built before the file is opened, so a failure leaves the file as it was.
            Dim sXML As String = WriteWorkflowToString(Nothing, True)
            sw = New StreamWriter(sFile)
            sw.Write(sXML)
        Catch ex As Exception
            ' Failures from building the XML and from writing the file are both wrapped here, with
            ' the file name in the message and the original exception as the inner exception.
            Throw New ApplicationException(String.Format(My.Resources.sWorkflowWriteError, sFile), ex)
        Finally
            If Not (sw Is Nothing) Then sw.Close()
            sw = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' With tNode Nothing the whole tree is written; otherwise only tNode and its subtree are
    ''' written. If nothing was written, bAllowEmptyXML chooses between header plus footer and an
    ''' empty string.
    ''' </summary>
    Public Function WriteWorkflowToString(ByVal tNode As TreeNode, ByVal bAllowEmptyXML As Boolean) As String
        Dim enumerator As IEnumerator = Nothing
        msBuf = Nothing
        msBuf = New StringBuilder(1024)

        Log("Begin Write Workflow" + vbNewLine + "-------------------------------------" + vbNewLine)

        msBuf.Append(StepInfoGlobal.sHEADER)
        Dim bEditTemplates As Boolean = True
        If Not (mta Is Nothing) Then bEditTemplates = mta.UsingEditTemplates
        ' Root tags get one sTab and their properties Indent*2 indent characters. For example,
        ' with Indent 4, a root step's properties are indented by 8 characters, its children's
        ' task_step tags by 8, and their properties by 12.
        Dim iIndent As Integer = 1
        Dim bValidWorkflowOutput As Boolean = False

        If tNode Is Nothing Then
            'write the entire TaskAssistant workflow...
            'Note: mta can be null while unit testing.
            If Not (mta Is Nothing) Then
                'set author
                If mta.WorkflowItem.Author.Length = 0 Then mta.WorkflowItem.Author = Environment.UserName
                ' A whole-workflow write changes the WorkflowItem as a side effect, setting the
                ' version here and the author above, before that item is serialized.
                Dim bldReg As New TAMRegistryHelper
                mta.WorkflowItem.Version = bldReg.GetBuildVersion()
                bldReg = Nothing

                ' Workflow-level properties come before the root tasks.
                mta.WorkflowItem.WriteToWorkflowXMLString(msBuf)

                'write starting from each root node...
                Try
                    enumerator = mta.TreeView.Nodes.GetEnumerator()

                    While enumerator.MoveNext()
                        Dim nodeThisStep As TreeNode = CType(enumerator.Current, TreeNode)
                        Dim pStep As StepInfo = CType(nodeThisStep.Tag, StepInfo)

                        ' A read-only root is skipped together with its whole subtree. If every
                        ' root is read-only, bValidWorkflowOutput stays False.
                        If Not pStep.ReadOnly() Then
                            bValidWorkflowOutput = True
                            msBuf.Append(StepInfoGlobal.sTab & "<root_task>" + vbNewLine)
                            pStep.WriteToWorkflowXMLString(msBuf, bEditTemplates, New String(StepInfoGlobal.sIndentChar, StepInfoGlobal.Indent * (iIndent + 1)))
                            pStep = Nothing
                            'write all descendents
                            WriteWorkflowSteps(nodeThisStep, (iIndent + 1), bEditTemplates)
                            msBuf.Append(StepInfoGlobal.sTab & "</root_task>" + vbNewLine)
                        End If
                    End While
                Finally
                    ' The enumerator is disposed only when it implements IDisposable.
                    If TypeOf enumerator Is IDisposable Then
                        TryCast(enumerator, IDisposable).Dispose()
                    End If
                End Try
            End If
        Else
            'write out just the given node...
            If tNode.Parent Is Nothing Then
                'just this node if it is a root node
                ' The Tag must hold a StepInfo. Any other type fails the cast, and an empty Tag
                ' fails when ReadOnly is read.
                Dim pStep As StepInfo = CType(tNode.Tag, StepInfo)
                If Not pStep.ReadOnly Then
                    bValidWorkflowOutput = True
                    msBuf.Append(StepInfoGlobal.sTab & "<root_task>" + vbNewLine)
                    pStep.WriteToWorkflowXMLString(msBuf, bEditTemplates, New String(StepInfoGlobal.sIndentChar, StepInfoGlobal.Indent * (iIndent + 1)))
                    pStep = Nothing
                    'write all descendents
                    WriteWorkflowSteps(tNode, (iIndent + 1), bEditTemplates)
                    msBuf.Append(StepInfoGlobal.sTab & "</root_task>" + vbNewLine)
                End If
            Else
                'write out this step with no siblings
                bValidWorkflowOutput = True
                ' A non-root node is written as a lone task_step at root indent, without a
                ' root_task wrapper. Its ReadOnly flag is not checked, and it always counts as
                ' output.
                msBuf.Append(StepInfoGlobal.sTab & "<task_step>" + vbNewLine)
                'write out this step's properties
                Dim pStep As StepInfo = CType(tNode.Tag, StepInfo)
                pStep.WriteToWorkflowXMLString(msBuf, bEditTemplates, New String(StepInfoGlobal.sIndentChar, StepInfoGlobal.Indent * (iIndent + 1)))
                pStep = Nothing
                'write all descendents
                WriteWorkflowSteps(tNode, (iIndent + 1), bEditTemplates)
                msBuf.Append(StepInfoGlobal.sTab & "</task_step>" + vbNewLine)
            End If
        End If

        msBuf.Append(StepInfoGlobal.sFOOTER)
        ' Header plus footer alone, with no steps in between, reaches the checks below.
        If bValidWorkflowOutput Then Return msBuf.ToString()

        If bAllowEmptyXML = True Then
            Return msBuf.ToString
        Else
            Return "" 'if nothing was written, return nothing
        End If
    End Function

    ''' <summary>
    ''' Writes one step's properties without its children, indented by Indent*2. Edit templates
    ''' default to True when there is no TaskAssistant.
    ''' </summary>
    Public Function WriteStepToString(ByVal pStepInfo As StepInfo) As String
        msBuf = Nothing
        msBuf = New StringBuilder(1024)

        msBuf.Append(StepInfoGlobal.sHEADER)
        msBuf.Append(StepInfoGlobal.sTab & "<task_step>" + vbNewLine)

        'write out this step's properties
        If (mta Is Nothing) Then
            pStepInfo.WriteToWorkflowXMLString(msBuf, True, New String(StepInfoGlobal.sIndentChar, StepInfoGlobal.Indent * 2))
        Else
            pStepInfo.WriteToWorkflowXMLString(msBuf, mta.UsingEditTemplates, New String(StepInfoGlobal.sIndentChar, StepInfoGlobal.Indent * 2))
        End If

        msBuf.Append(StepInfoGlobal.sTab & "</task_step>" + vbNewLine)

        msBuf.Append(StepInfoGlobal.sFOOTER)
        Return msBuf.ToString()
    End Function

    ''' <summary>
    ''' Depth-first recursion that appends to msBuf. Tags are indented by depth*Indent and
    ''' properties by (depth+1)*Indent, and the recursion goes as deep as the tree.
    ''' </summary>
    Private Sub WriteWorkflowSteps(ByVal nodeStep As TreeNode, ByVal depth As Integer, ByVal bUsingEditTemplates As Boolean)
        Dim sIndent As String = New String(StepInfoGlobal.sIndentChar, depth * StepInfoGlobal.Indent)
        Dim enumerator As IEnumerator = Nothing

        Try
            enumerator = nodeStep.Nodes.GetEnumerator()

            While enumerator.MoveNext()
                Dim nodeChild As TreeNode = CType(enumerator.Current, TreeNode)
                ' A read-only step (a line about an unsupported element) is not saved.
                Dim pStep As StepInfo = CType(nodeChild.Tag, StepInfo)
                ' Skipping the step here also drops all of its descendants, because the recursion
                ' below is never reached.
                If pStep.ReadOnly Then Continue While
                msBuf.Append(sIndent & "<task_step>" + vbNewLine)
                'write out this step's properties
                pStep.WriteToWorkflowXMLString(msBuf, bUsingEditTemplates, New String(StepInfoGlobal.sIndentChar, StepInfoGlobal.Indent * (depth + 1)))
                pStep = Nothing
                'write all descendents
                WriteWorkflowSteps(nodeChild, (depth + 1), bUsingEditTemplates)
                msBuf.Append(sIndent & "</task_step>" + vbNewLine)
            End While
        Finally
            If TypeOf enumerator Is IDisposable Then
                TryCast(enumerator, IDisposable).Dispose()
            End If
        End Try
    End Sub

    Private Sub Log(ByVal sMsg As String)
        ' Each message goes to the shared default logger.
        NewLogger.DefaultLogger.Log(sMsg)
    End Sub

    Private Sub LogException(ByVal sMsg As String, ByVal ex As Exception)
        NewLogger.DefaultLogger.LogException(sMsg, ex)
    End Sub

End Class
