' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class ArcGISToolStripMenuItem
        Inherits ToolStripMenuItem

        Public Event ArcGISToolStripMenuItemClicked(ByVal sender As Object, ByVal e As ArcGISToolStripMenuItemEventArgs)

        Public Sub New(ByVal sProgIdOrName As String, ByVal sCaption As String, ByVal sMessage As String, ByVal sParams As String, ByVal bIsCommand As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public ReadOnly Property ToolTip As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property

    End Class
End Namespace
