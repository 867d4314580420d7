Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports Esri.Apf.Apps.TaskAssistantSDK.Common
Imports Esri.Apf.Common.ConfigFile
Imports Esri.Apf.Common.IO.IOSupport
Imports Esri.Apf.Common.Logging
Imports Esri.Apf.Common.CommonUtils
Imports Esri.Apf.Common.XML.XMLSupport
Imports Esri.Apf.Windows.WinForms
Imports Esri.Apf.Windows.Controls.BaseControls
Imports Esri.Apf.Apps.TaskAssistantSDK.StepInfo

Partial Public Class TaskAssistant
    Inherits Esri.Apf.Windows.Controls.BaseControl

End Class
