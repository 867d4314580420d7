' TaskAssistantControlGlobal.
' Container class for global variables and routines associated with the Task Assistant control.
Public Class TaskAssistantControlGlobal

    ''' <summary>
    ''' Both properties below read and write their values under this single key.
    ''' </summary>
    Public Shared ReadOnly DEFREGISTRYKEY As String = "SOFTWARE\ESRI\Applications\TaskAssistant"

    ' LastUsedWorkflowPath.
    ' Loads and saves the last directory path used for a Workflow.
    Public Shared Property LastUsedWorkflowPath() As String
        Get
            ' Stays empty when the key cannot be opened or the value is absent, so callers get an
            ' empty string rather than an error.
            Dim sLastUsedPath As String = ""
            Dim rhTa As Common.RegistryHelper
            rhTa = New Common.RegistryHelper(DEFREGISTRYKEY)
            rhTa.Open(False, False)
            If (rhTa.IsInitialized) Then
                If (rhTa.HasValue("LastUsedWorkflowPath")) Then
                    ' CStr converts whatever object the registry returns into a string.
                    sLastUsedPath = CStr(rhTa.GetValue("LastUsedWorkflowPath"))
                End If
            End If
            ' Only drops the reference; no close call is made on the helper.
            rhTa = Nothing
            Return sLastUsedPath
        End Get
        Set(ByVal Value As String)
            Dim rhTa As Common.RegistryHelper
            rhTa = New Common.RegistryHelper(DEFREGISTRYKEY)
            ' Opened with different arguments from the getter; if the helper is still not
            ' initialized, the value is silently not saved.
            rhTa.Open(True, True)
            If (rhTa.IsInitialized) Then
                rhTa.SetValue("LastUsedWorkflowPath", Value)
            End If
            rhTa = Nothing
        End Set
    End Property

    ' LastUsedStylePath.
    ' Loads and saves the last directory path used for a Style.
    Public Shared Property LastUsedStylePath() As String
        Get
            ' Same read pattern as LastUsedWorkflowPath, using the LastUsedStylePath value name.
            Dim sLastUsedPath As String = ""
            Dim rhTa As Common.RegistryHelper
            rhTa = New Common.RegistryHelper(DEFREGISTRYKEY)
            rhTa.Open(False, False)
            If (rhTa.IsInitialized) Then
                If (rhTa.HasValue("LastUsedStylePath")) Then
                    sLastUsedPath = CStr(rhTa.GetValue("LastUsedStylePath"))
                End If
            End If
            rhTa = Nothing
            Return sLastUsedPath
        End Get
        Set(ByVal Value As String)
            Dim rhTa As Common.RegistryHelper
            rhTa = New Common.RegistryHelper(DEFREGISTRYKEY)
            rhTa.Open(True, True)
            If (rhTa.IsInitialized) Then
                ' Writes under the same key as the workflow path, so the two paths are kept side
                ' by side.
                rhTa.SetValue("LastUsedStylePath", Value)
            End If
            rhTa = Nothing
        End Set
    End Property

End Class
