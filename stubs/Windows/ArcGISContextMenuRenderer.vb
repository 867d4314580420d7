' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class ArcGISContextMenuRenderer
        Inherits ToolStripProfessionalRenderer

    End Class
End Namespace
