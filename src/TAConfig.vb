' Holds TaskAssistant settings as named parameters through the base class's mpParams, and code
' reaches them through the shared Instance. The constructor tries to point ConfigFile at a file
' under the registry install path, then calls Init with the section name. Boolean getters return
' fixed defaults when their parameter is absent, and the Has... properties tell a stored value
' from a default. InstallDataPath falls back from the stored path to the registry path, then to
' the current directory, and saves what it picks.
Imports Esri.Apf.Common.Config

Public Class TAConfig
    Inherits BaseAppConfig

    Public Const ApplicationName As String = "TaskAssistant"

    Public Shared ReadOnly ConfigSection As String = "TaskAssistant"
    Public Shared ReadOnly DefaultTransformFileName As String = "old_xml_to_new2.xslt"

    ''' <summary>
    ''' These constants match the literal defaults in the getters below, but the getters do not read
    ''' them, so changing a constant does not change a getter.
    ''' </summary>
    Public Const DefaultExecuteOnlyMode As Boolean = True
    Public Const DefaultRestrictOpenClose As Boolean = False
    Public Const DefaultShowCheckBoxes As Boolean = False
    Public Const DefaultAutoCheckOnSelect As Boolean = False
    Public Const DefaultAutoTranslateWorkflows As Boolean = True

    ''' <summary>
    ''' Created when the class is first used, so the registry lookup and Init run at that point.
    ''' </summary>
    Public Shared Instance As TAConfig = New TAConfig()

  Public Sub New()

    Dim TARegHelper As TAMRegistryHelper = Nothing
    Try
      Dim sInstallDataPath As String
      Dim sConfFileName As String
      TARegHelper = New TAMRegistryHelper
      sInstallDataPath = TARegHelper.GetInstallPath
      ' With an empty install path, ConfigFile keeps whatever value the base class gives it.
      If (sInstallDataPath.Length > 0) Then
        sConfFileName = sInstallDataPath & "\\Data\\resources\\Config\\TaskAssistantManager.dll"
        ConfigFile = sConfFileName
      End If

    Catch ex As Exception

    Finally
      TARegHelper = Nothing
    End Try
    ' Runs after the Try block, so Init still happens when the registry lookup throws; that
    ' exception is caught and ignored.
    Init(ConfigSection)

  End Sub


  Public Property InstallDataPath() As String
    Get
      Dim sDataPath As String
      ' Example: with no UserDataPath, the fixed path is tried first. If that folder is missing
      ' and the registry returns "D:\TAM", the result becomes "D:\TAM\Data". An empty registry
      ' path falls back to the current directory.
      If Not (mpParams.HasParameter("UserDataPath")) Then
        sDataPath = "C:\Program Files\Esri\Task Assistant Manager\Data"
      Else
        sDataPath = mpParams.ReadString("UserDataPath")
      End If
      ' This also applies to a stored UserDataPath that no longer exists, which gets replaced.
      If Not IO.Directory.Exists(sDataPath) Then
        Dim TARegHelper As TAMRegistryHelper = New TAMRegistryHelper
        sDataPath = TARegHelper.GetInstallPath
        TARegHelper = Nothing
        If (sDataPath.Length > 0) Then
          sDataPath = Esri.Apf.Common.IO.FileName.EnsureHasTrailingSeparator(sDataPath) & "Data"
        End If
        If (sDataPath.Length = 0) Then
          sDataPath = IO.Directory.GetCurrentDirectory
        End If
        ' The getter writes the chosen path back, so reading the property can change the stored
        ' settings.
        mpParams.WriteString("UserDataPath") = sDataPath
      End If
      ' The returned path always ends in a separator, so callers can append names directly.
      Return Esri.Apf.Common.IO.FileName.EnsureHasTrailingSeparator(sDataPath)
    End Get
    Set(ByVal Value As String)
      mpParams.WriteString("UserDataPath") = Value
    End Set
  End Property

  Public ReadOnly Property DefaultTransformFile() As String
    Get
      ' Gives, for example, "D:\TAM\Data\Resources\xslt\old_xml_to_new2.xslt", because
      ' InstallDataPath already ends in a separator.
      Return InstallDataPath & "Resources\xslt\" & DefaultTransformFileName
    End Get
  End Property

  Public Property AutoLoadWorkflows() As Boolean
    Get
      ' There is no HasParameter check here, so the value for a missing parameter depends entirely
      ' on ReadBoolean.
      Return mpParams.ReadBoolean("AutoLoadWorkflows")
    End Get
    Set(ByVal Value As Boolean)
      mpParams.WriteBoolean("AutoLoadWorkflows") = Value
    End Set
  End Property

  Public Property ExecuteOnlyMode() As Boolean
    Get
      ' A missing parameter counts as True, the same as DefaultExecuteOnlyMode.
      If (Not mpParams.HasParameter("ExecuteOnlyMode")) Then Return True
      Return mpParams.ReadBoolean("ExecuteOnlyMode")
    End Get
    Set(ByVal Value As Boolean)
      mpParams.WriteBoolean("ExecuteOnlyMode") = Value
    End Set
  End Property

  ''' <summary>
  ''' Lets callers tell an explicit setting from the default True that ExecuteOnlyMode returns.
  ''' </summary>
  Public ReadOnly Property HasExecuteOnlyModeParam() As Boolean
    Get
      Return mpParams.HasParameter("ExecuteOnlyMode")
    End Get
  End Property

  Public Property ShowCheckBoxes() As Boolean
    Get
      If (Not mpParams.HasParameter("ShowCheckBoxes")) Then Return False
      Return mpParams.ReadBoolean("ShowCheckBoxes")
    End Get
    Set(ByVal Value As Boolean)
      mpParams.WriteBoolean("ShowCheckBoxes") = Value
    End Set
  End Property

  Public ReadOnly Property HasShowCheckBoxesParam() As Boolean
    Get
      Return mpParams.HasParameter("ShowCheckBoxes")
    End Get
  End Property

  Public Property AutoCheckOnSelect() As Boolean
    Get
      If (Not mpParams.HasParameter("AutoCheckOnSelect")) Then Return False
      Return mpParams.ReadBoolean("AutoCheckOnSelect")
    End Get
    Set(ByVal Value As Boolean)
      mpParams.WriteBoolean("AutoCheckOnSelect") = Value
    End Set
  End Property

  Public ReadOnly Property HasAutoCheckOnSelectParam() As Boolean
    Get
      Return mpParams.HasParameter("AutoCheckOnSelect")
    End Get
  End Property

  Public Property RestrictGUIOpenClose() As Boolean
    Get
      If (Not mpParams.HasParameter("RestrictGUIOpenClose")) Then Return False
      Return mpParams.ReadBoolean("RestrictGUIOpenClose")
    End Get
    Set(ByVal Value As Boolean)
      mpParams.WriteBoolean("RestrictGUIOpenClose") = Value
    End Set
  End Property

  Public Property AutoTranslateWorkflows() As Boolean
      Get
          ' A missing parameter counts as True, the same as DefaultAutoTranslateWorkflows.
          If (Not mpParams.HasParameter("AutoTranslateWorkflows")) Then Return True
          Return mpParams.ReadBoolean("AutoTranslateWorkflows")
      End Get
      Set(ByVal Value As Boolean)
          mpParams.WriteBoolean("AutoTranslateWorkflows") = Value
      End Set
  End Property


End Class
