' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' Renders a context menu strip in the map application's style, the same look as its tool
    ''' bars: the professional look with square edges.
    ''' </summary>
    Public Class ArcGISContextMenuRenderer
        Inherits ArcGISToolstripRenderer

    End Class
End Namespace
