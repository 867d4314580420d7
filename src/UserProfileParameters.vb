' Loads, caches and saves a per-user XML set of configuration parameters kept in one folder.
' UserParams reads the profile lazily. It falls back first to a copy found in folders listed by
' TAMCommon, then to a new empty set. It then stamps the set with the current major.minor product
' version and saves it back whenever anything changed. The mxd association methods keep
' map-to-workflow pairs in the same set, marked by keys ending in ".mxd". WriteParams serializes
' the cached set and raises ApplicationException on failure.
Imports System.IO
Imports System.Collections.Specialized
Imports Esri.Apf.Common.Config
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Common.Environment
Imports Esri.Apf.Common.IO


Public Class UserProfileParameters

  Private mpUserParams As ConfigParameters = Nothing
  Private msFolder As String
  Private Shared UserProfileFileName As String = "TaskAssistantUserProfile.xml"


  Public Sub New(ByVal sFolder As String)
    mpUserParams = Nothing

    msFolder = sFolder


  End Sub

  Private ReadOnly Property UserProfileFile() As String
    Get
      ' Joins with a literal backslash, so msFolder is expected to have no trailing separator.
      Return msFolder & "\" & UserProfileFileName
    End Get
  End Property

  Public ReadOnly Property UserParams(Optional ByVal bRefresh As Boolean = False) As ConfigParameters
    Get
      ' Passing True drops the cached set, so this call rereads the file.
      If (bRefresh) Then
        If (Not mpUserParams Is Nothing) Then
          mpUserParams = Nothing
        End If
      End If

      If (mpUserParams Is Nothing) Then
        Dim bWrite As Boolean = False
        If (File.Exists(UserProfileFile)) Then
          mpUserParams = ConfigParameters.ReadFromXMLFile("UserProfile", UserProfileFile)
        Else

          Dim sPrevProfiles As StringCollection = Nothing
          'find other TAM profile settings (in case user profiles exist in more than 1 TAM folder
          If (msFolder.Contains(TAMCommon.CurrentUserDataPath)) Then
            sPrevProfiles = TAMCommon.PreviousTAMs_CurrentUserDataPath
          Else
            sPrevProfiles = TAMCommon.PreviousTAMs_AllUsersDataPath

          End If

          For Each prevProfile As String In sPrevProfiles
            If (File.Exists(prevProfile & "\" & UserProfileFileName)) Then
              mpUserParams = ConfigParameters.ReadFromXMLFile("UserProfile", prevProfile & "\" & UserProfileFileName)
              ' The first folder holding the file wins, and bWrite copies that profile into
              ' msFolder so later loads read it directly.
              bWrite = True
              Exit For
            End If
          Next

        End If

        If (mpUserParams Is Nothing) Then
          mpUserParams = New ConfigParameters("UserProfile")
          bWrite = True
        End If


        Dim tamRegistry As New TAMRegistryHelper
        Dim sVersion As String = tamRegistry.GetMajorMinorProductVersion
        tamRegistry = Nothing
        If (mpUserParams.HasParameter("version")) Then

          Dim sAppVersion As String = mpUserParams.RawParameters.Item("version").ToString


          ' Any inequality, such as a stored "9.2" against a current "9.3", drops OverwriteStyles
          ' and records the new version.
          If (sAppVersion.CompareTo(sVersion) <> 0) Then
            mpUserParams.Remove("OverwriteStyles")
            mpUserParams.RawParameters.Item("version") = sVersion
            bWrite = True
          End If
        Else
          mpUserParams.RawParameters.Add("version", sVersion)
          bWrite = True
        End If

        ' Saves only when something changed. A failing save throws out of this property getter.
        If (bWrite) Then
          WriteParams()
        End If
      End If
      Return mpUserParams
    End Get
  End Property

  Public Sub AddMxdAssocation(ByVal sMxdName As String, ByVal sWorkflowName As String)
    Dim dict As New Specialized.HybridDictionary
    dict.Add(sMxdName, sWorkflowName)
    ' MxdAssociations only reports this pair if sMxdName ends in ".mxd"; the check is
    ' case-sensitive.
    Me.UserParams.Add(dict)
  End Sub

  Public Function MxdAssociations() As Hashtable
    Dim hshResults As New Hashtable

    ' Errors are swallowed, so the caller gets whatever was collected before the failure, or an
    ' empty table.
    Try

      Dim dictParams As IDictionary
      dictParams = Me.UserParams.RawParameters
      Dim sKey As String

      For Each de As DictionaryEntry In dictParams


        sKey = de.Key.ToString
        If (sKey.EndsWith(".mxd")) Then
          ' Trimming can make two keys equal. Hashtable.Add then throws, which ends collection
          ' early.
          hshResults.Add(sKey.Trim, de.Value.ToString)
        End If
      Next

    Catch ex As Exception

    End Try
    Return hshResults
  End Function

  Public Sub RemoveMxdAssocations()
    ' Keys are copied first, because removing entries while enumerating the live key collection
    ' would break the loop.
    Dim mxdKeys As System.Collections.ICollection = New ArrayList(Me.UserParams.RawParameters.Keys)
    For Each key As String In mxdKeys
      If (key.EndsWith(".mxd")) Then
        Me.UserParams.Remove(key)
      End If
    Next
  End Sub

  Public Sub WriteParams()
    Dim sXML As String = ""
    Dim sError As String = ""

    Try
      If (Not mpUserParams Is Nothing) Then
        sXML = mpUserParams.WriteToXML(True)
      End If
    Catch ex As Exception
      sError = My.Resources.sUserProfileWriteError


    End Try

    ' An empty string, from no cached set or a failed serialization, leaves the existing file
    ' untouched.
    If (sXML.Length > 0) Then
      Try

        If (Not Directory.Exists(msFolder)) Then
          Directory.CreateDirectory(msFolder)
        End If

        TextFileIO.PutFileAsString(UserProfileFile, sXML)
      Catch ex As Exception
        sError = String.Format(My.Resources.sUserProfileWriteError2, Me.UserProfileFile) & ex.Message

      End Try
    End If

    ' Raised only after both steps. A write error replaces the serialization message.
    If (sError.Length > 0) Then
      Throw New ApplicationException(sError)
    End If

  End Sub

End Class
