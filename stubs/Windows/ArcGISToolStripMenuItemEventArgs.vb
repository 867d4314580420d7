' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' The data of ArcGISToolStripMenuItem.ArcGISToolStripMenuItemClicked: the item clicked.
    ''' </summary>
    Public Class ArcGISToolStripMenuItemEventArgs
        Inherits EventArgs

        Private ReadOnly mpItem As ArcGISToolStripMenuItem

        Public Sub New(ByVal pItem As ArcGISToolStripMenuItem)
            MyBase.New()
            Me.mpItem = pItem
        End Sub

        ''' <summary>
        ''' The item that was clicked.
        ''' </summary>
        Public ReadOnly Property ArcGISToolStripMenuItem As ArcGISToolStripMenuItem
            Get
                Return Me.mpItem
            End Get
        End Property

    End Class
End Namespace
