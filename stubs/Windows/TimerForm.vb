' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class TimerForm
        Inherits InfoForm

        Public Property SizeToText As Boolean

        Public Property InitialLocation As Point

        Public Property Message As String

    End Class
End Namespace
