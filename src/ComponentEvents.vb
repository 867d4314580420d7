''' <summary>
''' Event-argument classes that carry workflow data from whatever raises a workflow event to its
''' handlers. They carry a workflow file name or XML text with an append flag, a file name with a
''' cancel flag, a list of validation errors, or a WorkflowInfo item. Each value is set once in a
''' constructor and exposed read-only, except Cancel, which a handler can change. The raiser can
''' read that change back because every handler shares the same args object. The one-argument
''' constructors set the append or cancel flag to False.
''' </summary>
Public Class WorkflowEventArgs

    Inherits EventArgs

    ' Members
    Protected msFileName As String
    ''' <summary>
    ''' Set only by the constructors; False unless the two-argument overload passes True.
    ''' </summary>
    Protected mbAppend As Boolean

    Public Sub New(ByVal sFileName As String)
        msFileName = sFileName
        mbAppend = False
    End Sub

    Public Sub New(ByVal sFileName As String, ByVal bAppend As Boolean)
        msFileName = sFileName
        mbAppend = bAppend
    End Sub

    Public ReadOnly Property WorkflowFileName() As String
        Get
            Return msFileName
        End Get
    End Property

    Public ReadOnly Property AppendWorkflow() As Boolean
        Get
            Return mbAppend
        End Get
    End Property

End Class

Public Class WorkflowXMLEventArgs
    Inherits EventArgs

    ' Members
    Protected msXML As String
    Protected mbAppend As Boolean

    Public Sub New(ByVal sWorkflowXML As String)
        msXML = sWorkflowXML
        mbAppend = False
    End Sub

    Public Sub New(ByVal sWorkflowXML As String, ByVal bAppend As Boolean)
        msXML = sWorkflowXML
        mbAppend = bAppend
    End Sub

    Public ReadOnly Property WorkflowXML() As String
        Get
            Return msXML
        End Get
    End Property

    Public ReadOnly Property AppendWorkflowXML() As Boolean
        Get
            Return mbAppend
        End Get
    End Property

End Class

Public Class CancelWorkflowEventArgs

    Inherits EventArgs

    ' Members
    Protected msName As String
    ''' <summary>
    ''' Starts as the constructor value (False by default) and can later be changed through Cancel.
    ''' </summary>
    Protected mbCancel As Boolean

    Public Sub New(ByVal sFileName As String)
        msName = sFileName
        mbCancel = False
    End Sub

    Public Sub New(ByVal sFileName As String, ByVal bCancel As Boolean)
        msName = sFileName
        mbCancel = bCancel
    End Sub

    Public ReadOnly Property WorkflowFileName() As String
        Get
            Return msName
        End Get
    End Property

    ''' <summary>
    ''' Cancel is the only writable member in these classes, so it is the one value a handler can
    ''' pass back to the code that raised the event.
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Return mbCancel
        End Get
        Set(ByVal Value As Boolean)
            mbCancel = Value
        End Set
    End Property

End Class

Public Class ValidateWorkflowEventArgs
    Inherits EventArgs

    ' Members
    Protected mValidationErrors As ArrayList

    Public Sub New(ByVal errors As ArrayList)
        MyBase.New()
        ' Stores the ArrayList reference itself and does no null check, so Nothing passes straight
        ' through to ValidationErrors.
        mValidationErrors = errors
    End Sub

    Public ReadOnly Property ValidationErrors() As ArrayList
        Get
            Return mValidationErrors
        End Get
    End Property

End Class

Public Class WorkflowInfoEventArgs
Inherits EventArgs

' Members
Protected mWorkflowItem As WorkflowInfo

Public Sub New(ByVal workflowItem As WorkflowInfo)
  MyBase.New()
  mWorkflowItem = workflowItem
End Sub

Public ReadOnly Property WorkflowInfo() As WorkflowInfo
  Get
    Return mWorkflowItem
  End Get
End Property

End Class
