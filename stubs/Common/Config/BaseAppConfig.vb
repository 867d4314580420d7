' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.Config), which can't be had here.
Imports System.IO

Namespace Esri.Apf.Common.Config
    ''' <summary>
    ''' Base of an application's settings: one section of a config file, read into mpParams.
    ''' </summary>
    Public Class BaseAppConfig

        Protected mpParams As ConfigParameters
        Private msConfigFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile

        ''' <summary>
        ''' The file Init reads: the running program's .config file unless a subclass sets another.
        ''' </summary>
        Protected Property ConfigFile As String
            Get
                Return msConfigFile
            End Get
            Set(ByVal value As String)
                msConfigFile = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the section of ConfigFile; starts empty when the file or the section is missing
        ''' or can't be read.
        ''' </summary>
        Protected Sub Init(ByVal sConfigSection As String)
            Try
                If Not String.IsNullOrEmpty(msConfigFile) AndAlso File.Exists(msConfigFile) Then
                    mpParams = ConfigParameters.ReadFromXMLFile(sConfigSection, msConfigFile)
                End If
            Catch ex As Exception
                Logging.NewLogger.DefaultLogger.LogException("BaseAppConfig.Init " & msConfigFile, ex)
            End Try
            If mpParams Is Nothing Then mpParams = New ConfigParameters(sConfigSection)
        End Sub

    End Class
End Namespace
