Imports Esri.Apf.Apps.TaskAssistantSDK.Common

Public Class frmStyleManager
    Inherits Form

    Public Sub New(ByVal pStyleManager As StyleManager)
        Throw New NotImplementedException()
    End Sub

End Class
