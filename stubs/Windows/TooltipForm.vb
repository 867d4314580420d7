' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' The popup that shows a step's description beside the tree: an InfoForm wide enough for a
    ''' few words a line.
    ''' </summary>
    Public Class TooltipForm
        Inherits InfoForm

        Public Sub New()
            MyBase.New()
            Me.Width = 300
        End Sub

    End Class
End Namespace
