' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' A menu item for a command or a geoprocessing tool of the map application: it holds the
    ''' command's prog id (or the tool's name), caption, message and parameters, shows the caption
    ''' with the message as its tooltip, and raises ArcGISToolStripMenuItemClicked when clicked.
    ''' </summary>
    Public Class ArcGISToolStripMenuItem
        Inherits ToolStripMenuItem

        ''' <summary>
        ''' Raised when the item is clicked; the event data names the item.
        ''' </summary>
        Public Event ArcGISToolStripMenuItemClicked(ByVal sender As Object, ByVal e As ArcGISToolStripMenuItemEventArgs)

        Private ReadOnly msProgIdOrName As String
        Private ReadOnly msCaption As String
        Private ReadOnly msMessage As String
        Private ReadOnly msParams As String
        Private ReadOnly mbIsCommand As Boolean

        ''' <summary>
        ''' bIsCommand is True for a command (by prog id, with parameters) and False for a
        ''' geoprocessing tool (by name).
        ''' </summary>
        Public Sub New(ByVal sProgIdOrName As String, ByVal sCaption As String, ByVal sMessage As String, ByVal sParams As String, ByVal bIsCommand As Boolean)
            MyBase.New(sCaption)
            Me.msProgIdOrName = sProgIdOrName
            Me.msCaption = sCaption
            Me.msMessage = sMessage
            Me.msParams = sParams
            Me.mbIsCommand = bIsCommand
            Me.ToolTipText = Me.ToolTip
        End Sub

        ''' <summary>
        ''' The text to show as the item's tooltip: its message, or its caption when it has none.
        ''' </summary>
        Public ReadOnly Property ToolTip As String
            Get
                If String.IsNullOrEmpty(Me.msMessage) Then Return Me.msCaption
                Return Me.msMessage
            End Get
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ArcGISToolStripMenuItemClicked(Me, New ArcGISToolStripMenuItemEventArgs(Me))
        End Sub

    End Class
End Namespace
