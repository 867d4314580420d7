' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Controls), which can't be had here.
Namespace Esri.Apf.Windows.Controls
    Public Class BaseControl
        Inherits UserControl

        Protected Overridable Sub ShowPopup(ByVal objToShow As Object, ByVal ptLocation As Point)
            Throw New NotImplementedException()
        End Sub

        Protected Overridable Sub ShowPopup(ByVal objToShow As Object, ByVal ptLocation As Point, ByVal sTitle As String)
            Throw New NotImplementedException()
        End Sub

        Protected Sub Log(ByVal sMsg As String)
            Throw New NotImplementedException()
        End Sub

        Protected Sub LogException(ByVal sMsg As String, ByVal ex As Exception)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
