Imports Microsoft.Win32

''' <summary>
''' Install and version facts of the Task Assistant: the install path comes from the registry,
''' the version and build from this library's assembly version.
''' </summary>
Public Class TAMRegistryHelper

    Private Const InstallKey As String = "SOFTWARE\ESRI\TaskAssistantManager"
    Private Const InstallValue As String = "InstallDir"

    ''' <summary>
    ''' The install folder; "" when the Task Assistant is not installed.
    ''' </summary>
    Public Function GetInstallPath() As String
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(InstallKey)
            If key Is Nothing Then Return ""
            Return CStr(key.GetValue(InstallValue, ""))
        End Using
    End Function

    ''' <summary>
    ''' Major.minor of the product, e.g. "10.1".
    ''' </summary>
    Public Function GetMajorMinorProductVersion() As String
        Return GetType(TAMRegistryHelper).Assembly.GetName().Version.ToString(2)
    End Function

    Public Function GetBuildNumber() As String
        Return GetType(TAMRegistryHelper).Assembly.GetName().Version.Build.ToString()
    End Function

    ''' <summary>
    ''' The full version, e.g. "10.1.0.0", written into each saved workflow.
    ''' </summary>
    Public Function GetBuildVersion() As String
        Return GetType(TAMRegistryHelper).Assembly.GetName().Version.ToString()
    End Function

End Class
