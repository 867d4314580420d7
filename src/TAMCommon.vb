Imports System.Collections.Specialized
Imports System.IO

''' <summary>
''' The Task Assistant's data folders. Each user has one under the user's application data and
''' all users share one under the common application data. Inside the product folder every
''' installed version keeps its data in a folder named after its major.minor version, e.g. "10.1".
''' </summary>
Public Class TAMCommon

    Private Const msCompanyFolder As String = "ESRI"
    Private Const msProductFolder As String = "TaskAssistantManager"

    ''' <summary>
    ''' The current user's data folder of this version, e.g. "...\ESRI\TaskAssistantManager\10.1".
    ''' </summary>
    Public Shared ReadOnly Property CurrentUserDataPath As String
        Get
            Return Path.Combine(CurrentUserTAMPath, CurrentVersion.ToString(2))
        End Get
    End Property

    ''' <summary>
    ''' The all-users data folder of this version.
    ''' </summary>
    Public Shared ReadOnly Property AllUsersDataPath As String
        Get
            Return Path.Combine(AllUsersTAMPath, CurrentVersion.ToString(2))
        End Get
    End Property

    ''' <summary>
    ''' The current user's product folder, which holds the data folders of every version.
    ''' </summary>
    Public Shared ReadOnly Property CurrentUserTAMPath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), msCompanyFolder, msProductFolder)
        End Get
    End Property

    ''' <summary>
    ''' The all-users product folder, which holds the data folders of every version.
    ''' </summary>
    Public Shared ReadOnly Property AllUsersTAMPath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), msCompanyFolder, msProductFolder)
        End Get
    End Property

    ''' <summary>
    ''' The current user's data folders of earlier versions, newest first; empty when there are none.
    ''' </summary>
    Public Shared ReadOnly Property PreviousTAMs_CurrentUserDataPath As StringCollection
        Get
            Return PreviousDataPaths(CurrentUserTAMPath)
        End Get
    End Property

    ''' <summary>
    ''' The all-users data folders of earlier versions, newest first; empty when there are none.
    ''' </summary>
    Public Shared ReadOnly Property PreviousTAMs_AllUsersDataPath As StringCollection
        Get
            Return PreviousDataPaths(AllUsersTAMPath)
        End Get
    End Property

#Region "private helper functions"

    Private Shared ReadOnly Property CurrentVersion As Version
        Get
            Dim tamRegistry As New TAMRegistryHelper
            Return New Version(tamRegistry.GetMajorMinorProductVersion)
        End Get
    End Property

    ''' <summary>
    ''' The subfolders of sTAMPath named after a version older than this one, newest first.
    ''' </summary>
    Private Shared Function PreviousDataPaths(ByVal sTAMPath As String) As StringCollection
        Dim sPaths As New StringCollection
        If Not Directory.Exists(sTAMPath) Then Return sPaths

        Dim pCurrent As Version = CurrentVersion
        Dim pFolders As New SortedList(Of Version, String)
        Dim pVersion As Version = Nothing
        For Each sFolder As String In Directory.GetDirectories(sTAMPath)
            If Version.TryParse(Path.GetFileName(sFolder), pVersion) AndAlso pVersion < pCurrent Then
                pFolders(pVersion) = sFolder
            End If
        Next
        For i As Integer = pFolders.Count - 1 To 0 Step -1
            sPaths.Add(pFolders.Values(i))
        Next
        Return sPaths
    End Function

#End Region

End Class
