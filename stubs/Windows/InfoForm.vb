' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class InfoForm
        Inherits Form

        Public Property SizeHeightToText As Boolean

        Public Property RtfMessage As String

        Public Property Message As String

        Public Property InitialLocation As Point

    End Class
End Namespace
