' Holds workflow-level settings (file name, title, author, last-saved text, GUID, version, a
' description object and four boolean flags) and moves part of them to and from workflow XML.
' PopulateFromWorkflowXmlNode reads child elements of a workflow node, and
' WriteToWorkflowXMLString appends elements with the same names, so the element names in both
' methods must stay in step. FileName, Title, LastSaved and Description are neither read nor
' written by these XML methods. Init resets all state and is shared by the constructor and Clear.
Imports System.Text
Imports System.Xml
Public Class WorkflowInfo
    Private msFileName, msTitle, msAuthor, msLastSave, msGuid, msVersion As String
    Private mDesc As DescriptionItem
    Private mbLogHistory As Boolean
    Private mbLockStep, mbEvaluateSteps, mbEnforceStepOrder As Boolean

    Public Sub New()
        Init()
    End Sub
    ''' <summary>
    ''' This only drops the description reference, and the class does not implement IDisposable, so
    ''' a Using block will not call it; Description returns Nothing afterwards until Clear runs.
    ''' </summary>
    Public Sub Dispose()
        mDesc = Nothing
    End Sub
    ''' <summary>
    ''' Strings start as empty rather than Nothing, so their getters return "" until set. LogHistory
    ''' defaults to True, while the other three flags default to False.
    ''' </summary>
    Private Sub Init()
        msFileName = ""
        msTitle = ""
        msAuthor = ""
        msLastSave = ""
        msGuid = ""
        msVersion = ""
        If mDesc IsNot Nothing Then mDesc = Nothing
        mDesc = New DescriptionItem
        mbLogHistory = True
        mbLockStep = False
        mbEvaluateSteps = False
        mbEnforceStepOrder = False
    End Sub
    Public Sub Clear()
        Init()
    End Sub
    Public Property FileName() As String
        Get
            Return msFileName
        End Get
        Set(ByVal Value As String)
            msFileName = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return msTitle
        End Get
        Set(ByVal Value As String)
            msTitle = Value
        End Set
    End Property
    Public Property Author() As String
        Get
            Return msAuthor
        End Get
        Set(ByVal Value As String)
            msAuthor = Value
        End Set
    End Property
    Public Property Description() As DescriptionItem
        Get
            Return mDesc
        End Get
        Set(ByVal Value As DescriptionItem)
            ' Any value is accepted, including Nothing, so Description can be Nothing even though
            ' Init always creates one.
            mDesc = Nothing
            mDesc = Value
        End Set
    End Property
    Public Property LastSaved() As String
        Get
            Return msLastSave
        End Get
        Set(ByVal Value As String)
            msLastSave = Value
        End Set
    End Property
    Public Property Guid() As String
        Get
            Return msGuid
        End Get
        Set(ByVal Value As String)
            msGuid = Value
        End Set
    End Property
    Public Property Version() As String
        Get
            Return msVersion
        End Get
        Set(ByVal Value As String)
            msVersion = Value
        End Set
    End Property
    Public Property LogHistory() As Boolean
        Get
            Return mbLogHistory
        End Get
        Set(ByVal Value As Boolean)
            mbLogHistory = Value
        End Set
    End Property
    Public Property LockSteps() As Boolean
        Get
            Return mbLockStep
        End Get
        Set(ByVal Value As Boolean)
            mbLockStep = Value
        End Set
    End Property
    Public Property EvaluateSteps() As Boolean
        Get
            Return mbEvaluateSteps
        End Get
        Set(ByVal Value As Boolean)
            mbEvaluateSteps = Value
        End Set
    End Property
    Public Property EnforceStepOrder() As Boolean
        Get
            Return mbEnforceStepOrder
        End Get
        Set(ByVal Value As Boolean)
            mbEnforceStepOrder = Value
        End Set
    End Property
    Public Sub PopulateFromWorkflowXmlNode(ByVal pRootNode As XmlNode)
        Dim node As XmlNode
        Dim xNodes As XmlNodeList
        Dim sNodeName As String = ""
        ' All four flags are reset to False before parsing, so a node without a <log> element
        ' yields LogHistory False, unlike the True default from Init. String fields are not reset,
        ' so an element that is absent keeps its previous value.
        mbLogHistory = False
        mbLockStep = False
        mbEvaluateSteps = False
        mbEnforceStepOrder = False

        ' The XPath selects only direct child elements that have a non-empty text node, so an
        ' empty element such as <Author/> is skipped and its field is left unchanged.
        xNodes = pRootNode.SelectNodes("*[text()!='']")

        For Each node In xNodes
            sNodeName = node.Name
            ' Matching is case-sensitive, and unlisted element names are ignored; if an element
            ' repeats, the last one wins.
            Select Case sNodeName
                Case "Author"
                    msAuthor = node.InnerText.Trim
                Case "log"
                    ' The VB string-to-Boolean conversion accepts "True"/"False" in any case, or a
                    ' number (nonzero gives True); other text throws InvalidCastException, and
                    ' fields assigned before that point keep their new values.
                    mbLogHistory = CType(node.InnerText.Trim, Boolean)
                Case "LockSteps"
                    mbLockStep = CType(node.InnerText.Trim, Boolean)
                Case "EvalSteps"
                    mbEvaluateSteps = CType(node.InnerText.Trim, Boolean)
                Case "EnforceStepOrder"
                    mbEnforceStepOrder = CType(node.InnerText.Trim, Boolean)
                Case "GUID"
                    msGuid = node.InnerText.Trim
                Case "Version"
                    msVersion = node.InnerText.Trim
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Appends one tab-indented, CRLF-terminated line per element; the caller supplies the
    ''' enclosing root element. Boolean.ToString writes "True"/"False", which the reader converts
    ''' back.
    ''' </summary>
    Public Sub WriteToWorkflowXMLString(ByVal sBuf As StringBuilder)

        sBuf.Append(StepInfoGlobal.sTab & "<Author>" & StepInfoGlobal.EscapeXml(msAuthor) & "</Author>" & vbCrLf)
        sBuf.Append(StepInfoGlobal.sTab & "<GUID>" & StepInfoGlobal.EscapeXml(msGuid) & "</GUID>" & vbCrLf)
        sBuf.Append(StepInfoGlobal.sTab & "<Version>" & StepInfoGlobal.EscapeXml(msVersion) & "</Version>" & vbCrLf)
        sBuf.Append(StepInfoGlobal.sTab & "<log>" & mbLogHistory.ToString & "</log>" & vbCrLf)
        sBuf.Append(StepInfoGlobal.sTab & "<LockSteps>" & mbLockStep.ToString & "</LockSteps>" & vbCrLf)
        sBuf.Append(StepInfoGlobal.sTab & "<EvalSteps>" & mbEvaluateSteps.ToString & "</EvalSteps>" & vbCrLf)
        sBuf.Append(StepInfoGlobal.sTab & "<EnforceStepOrder>" & mbEnforceStepOrder.ToString & "</EnforceStepOrder>" & vbCrLf)

    End Sub
End Class
