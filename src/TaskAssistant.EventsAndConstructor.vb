Option Strict Off
Option Explicit On

Imports System.ComponentModel

Imports Esri.Apf.Common.XML
Imports Esri.Apf.Common.CommonUtils
Imports Esri.Apf.Common.IO
Imports Esri.Apf.Common.ConfigFile
Imports Esri.Apf.Windows.Controls
Imports Esri.Apf.Windows
Imports Esri.Apf.Common.Logging

Partial Public Class TaskAssistant
    Inherits BaseControl

#Region "Miscellaneous Structures"

    ''' <summary>
    ''' Called when [closing workflow].
    ''' </summary>
    Public Event ClosingWorkflow As ClosingWorkflowEventHandler
    ''' <summary>
    ''' Called when [closed workfow].
    ''' </summary>
    Public Event ClosedWorkflow As ClosedWorkflowEventHandler

    ''' <summary>
    ''' Called when [new step].
    ''' </summary>
    Public Event NewStep As NewStepEventHandler
    ''' <summary>
    ''' Called when [clear steps].
    ''' </summary>
    Public Event ClearSteps As ClearStepsEventHandler
    ''' <summary>
    ''' Called when [delete step].
    ''' </summary>
    Public Event DeleteStep As DeleteStepEventHandler
    ''' <summary>
    ''' Called when [step label edited].
    ''' </summary>
    Public Event StepLabelEdited As StepLabelEditedEventHandler
    ''' <summary>
    ''' Called when [step updated].
    ''' </summary>
    Public Event StepUpdated As StepUpdatedEventHandler
    ''' <summary>
    ''' Called when [before step selected].
    ''' </summary>
    Public Event BeforeStepSelected As BeforeStepSelectedEventHandler
    ''' <summary>
    ''' Called when [after step selected].
    ''' </summary>
    Public Event AfterStepSelected As AfterStepSelectedEventHandler
    ''' <summary>
    ''' Called when [init task assistant].
    ''' </summary>
    Public Event InitTaskAssistant As InitTaskAssistantEventHandler
    ''' <summary>
    ''' Called when [change toolbar visibility].
    ''' </summary>
    Public Event ChangeToolbarVisibility As ChangeToolbarVisibilityEventHandler
    ''' <summary>
    ''' Called when [change mode].
    ''' </summary>
    Public Event ChangeMode As ChangeModeEventHandler

    Public Event ChangeRestrictGUIOpenCloseMode As ChangeRestrictGUIOpenCloseModeEventHandler

    Public Event PaletteItemClicked As PaletteItemClickedEventHandler

    Public Event AfterValidateNodes As AfterValidateNodesEventHandler
    Public Event AfterResetNodes As AfterResetNodesEventHandler
    Public Event AfterResetNode As AfterResetNodeEventHandler
    Public Event RefreshConfiguration As RefreshConfigurationEventHandler

    Public Event ShowStepHelp As ShowStepHelpEventHandler
#End Region

#Region "TaskAssistant Constructor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="TaskAssistant"/> class.
    ''' </summary>
    Public Sub New()

        ' The base control is constructed before any field or designer component is set up.
        MyBase.New()

        mDefWidth = 410
        mDefHeight = 300
        mDefDelay = 150
        ' These flags start cleared so the first selection is processed and a fresh control
        ' has no unsaved changes.
        mbIgnoreSelect = False
        mbIsDirty = False
        mbShowToolbar = True
        ' The control starts in execute-only mode; mbCanChangeMode lets the user switch modes
        ' later.
        mMode = enumTAMode.modeExecuteOnly
        mbCanChangeMode = True
        ' The workflow open and close commands start unrestricted.
        mbRestrictGUIOpenClose = False
        mbCollapsing = False
        mEmptyButtonIndex = 28
        mbShowAutoCheckOnSelectMenu = True
        ' Cleared here and created later from the tree view's font, because tvwsteps exists
        ' only after InitializeComponent.
        errFont = Nothing
        errColor = Color.Red
        frmValidationItems = Nothing
        mbShowDescTooltip = False
        mTooltipNode = Nothing
        frmDescTooltip = Nothing
        frmStatusTooltip = Nothing
        mStyleFileActionOnOpenWorkflow = enumStyleFileReadAction.ProcessSeparately
        ' Dispose reads mCurrentWorkflow.FileName without a null check, so this object must
        ' exist before the control can ever be disposed.
        mCurrentWorkflow = New WorkflowInfo()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mtvwWrapper = New TreeViewWrapper(Me.tvwsteps)

        'Add the workflow items to the status menu
        mruWorkflows = New MRUMenuItem(Me.mnuRecentWorkflow, "TaskAssistant")
        ' The monitor is given the designer's components container; Dispose still stops it
        ' explicitly before dropping the reference.
        mClipboardMonitor = New ClipboardMonitor(Me.components)

        mbInitCalled = False
        mhArcMapParentHwnd = -1
        mbLogEvents = False
        mbRunningInArcmap = False
        msWorkflowNameForTimer = ""
        mePaletteItemEventForTimer = Nothing
        mbHandleShortCutKeysManually = False
        mHost = Nothing

        'Enable checkboxes for the tree view
        tvwsteps.CheckBoxes = True
        tvwsteps.AttachNodeMouseClickHandler()

        'Create the error font
        errFont = New Font(tvwsteps.Font, tvwsteps.Font.Style)

        'get the user profile collaborator object for the current user, this will
        ' store things like mru work flows, and palette settings
        mpCurrentUserProfile = New UserProfileParameters(TAMCommon.CurrentUserDataPath)
        ' Two profiles are kept, one under the current user's data path and one under the
        ' all-users path.
        mpAllUserProfile = New UserProfileParameters(TAMCommon.AllUsersDataPath)

        ' set the toolstrip renderer so it uses the arc looks
        Me.tbarTaskAssistant.Renderer = New ArcGISToolstripRenderer

        ' init the dropdown to null so that we can control whether a dropdown is raised 
        ' or the event is fired depending on whether there is a selected palette
        ' Mono's setter stores Nothing and then throws a NullReferenceException.
        Try
            Me.tbtnPalette.DropDown = Nothing
        Catch ex As NullReferenceException
        End Try

        Log("Done Constructor")
    End Sub

#End Region

#Region "Component Designer"

    ''' <summary>
    ''' Cleanup below runs whether disposing is True or False, so the clipboard monitor is
    ''' stopped and the recent-workflow list is saved on both dispose paths.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If (disposing) Then

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        ' This sits outside the disposing check so monitoring stops even when components are
        ' not disposed; the reference is then cleared so a second Dispose skips this block.
        If (mClipboardMonitor Is Nothing = False) Then
            If mClipboardMonitor.IsMonitoring = True Then
                mClipboardMonitor.StopMonitoring()
            End If
            mClipboardMonitor = Nothing
        End If


        ' Skipped in design mode so hosting the control in the designer never writes the
        ' recent-workflow list.
        If (Me.DesignMode = False) Then
            ' View-only mode never changes the recent-workflow list, not even when a workflow
            ' is open.
            If (Me.Mode <> enumTAMode.modeViewOnly) Then
                ' Only a workflow that has a file name is added; the list is still written
                ' even when nothing is added.
                If (mCurrentWorkflow.FileName.Length > 0) Then
                    ' The open workflow is added before the list is written, so it is the last
                    ' entry saved for the next session.
                    Me.AddToMRUList(mCurrentWorkflow.FileName)
                End If
                mruWorkflows.WriteToRegisry()
            End If
        End If

        ' The base class is disposed last, after the members above have been used.
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

#End Region

End Class
