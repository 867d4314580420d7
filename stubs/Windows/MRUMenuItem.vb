' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class MRUMenuItem

        Public Event MRUMenuItemClicked(ByVal sender As Object, ByVal e As MRUMenuItemEvent)

        Public Sub New(ByVal parentMenu As MenuItem, ByVal sApplicationName As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub AddMenuItem(ByVal sItem As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub RemoveMenuItem(ByVal sItem As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub WriteToRegisry()
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
