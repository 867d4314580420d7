' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class BaseAboutDialog
        Inherits Form

        Public Sub New(ByVal asm As Assembly)
            Throw New NotImplementedException()
        End Sub

        Public Property AboutTitle As String

        Public Property AboutApplicationName As String

        Public Property AboutText As String

        Public Property AboutHeaderImage As Image

    End Class
End Namespace
