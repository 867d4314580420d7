' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    Public Class CommonDlgSupport

        Public Const XMLFILEFILTER As String = ""

        Public Property InitialFolder As String

        Public Shared Function OpenFile(ByVal owner As IWin32Window, ByVal sTitle As String, ByVal sFilter As String) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function SaveFileAs(ByVal owner As IWin32Window, ByVal sTitle As String, ByVal sFilter As String) As String
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
