Imports Esri.Apf.Windows
Imports Esri.Apf.Common.CommonUtils
Imports System.Resources
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Common.Logging
Imports System.Xml
Imports Esri.Apf.Common.IO.IOSupport
Imports System.ComponentModel
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo
Imports Esri.Apf.Windows.Components

<System.ComponentModel.Description("Task Assistant Control for Arcmap Workflow XMLs")> _
<System.ComponentModel.DefaultEvent("AfterStepSelected")> _
Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl

    'Windows Message IDs
#Region "Windows Messages API"
    ''' <summary>
    ''' SetFocus only moves focus to a window attached to the calling thread's message queue, so
    ''' call it from the UI thread.
    ''' </summary>
    Private Declare Function SetFocus Lib "user32.dll" (ByVal hWnd As IntPtr) As Long
    ''' <summary>
    ''' PostMessage only queues the message on the target window's thread and returns at once, so
    ''' code after the call cannot assume it has been handled yet. False means the message was not
    ''' queued.
    ''' </summary>
    Private Declare Function PostMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As System.IntPtr, ByVal lParam As System.IntPtr) As Boolean
    ''' <summary>
    ''' These are the Win32 message numbers (0x000F, 0x0014, 0x0100) and must keep those values to
    ''' match incoming or posted messages.
    ''' </summary>
    Private Const WM_PAINT As Integer = 15
    Private Const WM_ERASEBKGND As Integer = 20
    Private Const WM_KEYDOWN As Integer = 256
#End Region

#Region "Variable declaration"
    'Default size when in collapsed mode
    Private ReadOnly mDefWidth As Integer
    ''' <summary>
    ''' ReadOnly fields with no initializer can only be set in a constructor; if no constructor sets
    ''' them they stay 0.
    ''' </summary>
    Private ReadOnly mDefHeight As Integer
    Private ReadOnly mDefDelay As Integer

    Private mtvwWrapper As TreeViewWrapper

    'Flag to ignore select events temporarily
    Private mbIgnoreSelect As Boolean

    Private mbIgnoreEvents As Boolean

    'Flag to say control has been successfully initialized at least once
    Private mbInitCalled As Boolean

    'Flag when user has made changes to active workflow
    Private mbIsDirty As Boolean

    'Flag to turn toolbar on/off
    Private mbShowToolbar As Boolean

    'Mode that TA is running in.  Complete mode indicates that TA controls both the
    'tree view and the associated form (as in Arcatalog).  Launch mode indicates
    'the tree view only (as in Arcmap)
    Private mMode As enumTAMode

    'Do we allow the mode to change?  If we are hosted in a tool window we cannot
    'allow the mode to change as that may change the shape of our window.
    Private mbCanChangeMode As Boolean

    'Restriction for the user to open and close the windows when minimizing the TA
    'if we are in Launch mode this may or may not be true depending on the main
    'window associated with a help step.
    Private mbRestrictGUIOpenClose As Boolean

    Private mbCollapsing As Boolean

    'Auto load workflows in the TA
    Private mbAutoLoadWorkflows As Boolean

    'Drag and drop flags
    Private mbDragging As Boolean
    Private msTempFileName As String

    Private mbDragHasLeftControl As Boolean

    'Drag start point
    Private mptInitial As Point

    'Drag current point
    Private mptMouse As Point

    'Drag offset
    Private mptMouseLoc As Point

    'Trap cut and paste
    Private mNodeCut As TreeNode

    'Mark which node we want to close for multi active
    Private mNodeClose As TreeNode

    'image list index
    Private Shared ReadOnly mDefaultRootIndex As Integer() = {16, 17, 16}
    ''' <summary>
    ''' Shared ReadOnly fixes only the array reference; an element written here would change it for
    ''' every instance. Each table has three entries, so an index into them must stay from 0 to 2.
    ''' </summary>
    Private Shared ReadOnly mDefaultParentIndex As Integer() = {18, 19, 20}
    Private Shared ReadOnly mDefaultTaskIndex As Integer() = {21, 21, 22}
    Private Shared ReadOnly mDefaultHelpIndex As Integer() = {23, 23, 23}
    Private Shared ReadOnly mDefaultMandatoryIndex As Integer() = {24, 24, 24}
    Private Shared ReadOnly mDefaultWarningIndex As Integer() = {25, 25, 25}
    Private Shared ReadOnly mDefaultInformationIndex As Integer() = {26, 26, 26}
    ''' <summary>
    ''' Unlike the shared tables above, this one is per instance and can only be set in a
    ''' constructor.
    ''' </summary>
    Private ReadOnly mEmptyButtonIndex As Integer

    'Most recently used workflows menu
    Private WithEvents mruWorkflows As MRUMenuItem

    'The control's clipboard monitor
    Private WithEvents mClipboardMonitor As ClipboardMonitor

    'Style manager
    Private WithEvents mStyleManager As StyleManager

#End Region

    Private mHost As ITaskAssistantControlHost
    Private mhArcMapParentHwnd As Integer
    Private mbRunningInArcmap As Boolean
    Private mbHandleShortCutKeysManually As Boolean

    'error logging
    Private mbLogEvents As Boolean

    'Used as flags for controlling timer behaviors
    Private mWorkForTimer As enumWorkForTimer
    Private msWorkflowNameForTimer As String
    Private mePaletteItemEventForTimer As ArcGISToolStripMenuItemEventArgs


    'Checkbox displayed in front of task
    Private mbShowCheckBoxes As Boolean
    Private mbAutoUpdateCheckBoxes As Boolean
    Private mbShowAutoCheckOnSelectMenu As Boolean

    ' Current User Profile container
    Private mpCurrentUserProfile As UserProfileParameters

    'All User Profile container
    Private mpAllUserProfile As UserProfileParameters

    Private errFont As Font
    Private errColor As Color

    'Validation Form
    Private WithEvents frmValidationItems As frmValidate

    Friend WithEvents ImageListTA As System.Windows.Forms.ImageList

    Private mbShowDescTooltip As Boolean
    Private mTooltipNode As TreeNode

    'Display tooltips
    Private WithEvents frmDescTooltip As InfoForm

    'Display validate status tooltips
    Private WithEvents frmStatusTooltip As TimerForm

    Private mStyleFileActionOnOpenWorkflow As enumStyleFileReadAction

    ''' <summary>
    ''' Assigning a different object to a WithEvents field moves every Handles clause to that
    ''' object; setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents tvwsteps As MyTreeView
    Friend WithEvents ImageListWorkflow As System.Windows.Forms.ImageList

    'Workflow Reader
    Private mWorkflowReader As WorkflowReader

    'Current Workflow loaded in TA
    Private mCurrentWorkflow As WorkflowInfo

    'Indicates that graphics on task tree e.g grey-out should be rendered when saving to xml 
    Private mbShowStepState As Boolean

    ' Defines the different events that can be raised
    ' be raised. You can create a custom delegate to define
    ' the arguments you want to pass in the event handler

#Region "Declare events"

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, and an exception thrown in a handler
    ''' goes back to the code that raised the event.
    ''' </summary>
    Public Event NewWorkflow As NewWorkflowEventHandler
    Public Event BeginLoadWorkflowFile As BeginLoadWorkflowFileEventHandler
    Public Event BeginLoadWorkflowXML As BeginLoadWorkflowXMLEventHandler
    Public Event EndLoadWorkflowFile As EndLoadWorkflowFileEventHandler
    Public Event EndLoadWorkflowXML As EndLoadWorkflowXMLEventHandler
    Public Event BeginWriteWorkflowToFile As BeginWriteWorkflowToFileEventHandler
    Public Event EndWriteWorkflowToFile As EndWriteWorkflowToFileEventHandler

#End Region

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these reachable from any code in this assembly, though not from host code
    ''' outside it.
    ''' </summary>
    Friend WithEvents KmMenuSkinner1 As Esri.Apf.Windows.Component.KMMenuSkinner
    Friend WithEvents ctxmenuWorkflow As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuNewWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveAsWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasteWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRecentWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutTA As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCloseWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewStep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyStep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasteStep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasteStepChildren As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteStep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRenameStep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowToolbar As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCloseAllWorkflows As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyleManager As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer6 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread through the message loop, so its handler can
    ''' touch controls directly, but it never fires while that thread is busy or has no message
    ''' loop.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuShowCheckboxes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoCheck As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpacer10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAssociateWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetWorkflow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetStep As System.Windows.Forms.MenuItem
    Friend WithEvents ImageListGP As System.Windows.Forms.ImageList
    Friend WithEvents ImageListValidate As System.Windows.Forms.ImageList
    Friend WithEvents tbarTaskAssistant As System.Windows.Forms.ToolStrip
    Friend WithEvents tbtnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtnNewStep As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnCopyStep As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnPasteStep As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtnMoveStepLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnMoveStepRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnMoveStepUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnMoveStepDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnSep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtnPalette As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuSpacer11 As System.Windows.Forms.MenuItem

End Class
