' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' Data of MRUMenuItem.MRUMenuItemClicked: the entry the user chose.
    ''' </summary>
    Public Class MRUMenuItemEvent
        Inherits EventArgs

        Private ReadOnly msItemText As String

        Public Sub New(ByVal sItemText As String)
            Me.msItemText = sItemText
        End Sub

        ''' <summary>
        ''' The chosen entry (a file name), as it was added to the list.
        ''' </summary>
        Public ReadOnly Property MRUItemText As String
            Get
                Return Me.msItemText
            End Get
        End Property

    End Class
End Namespace
