' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.IO), which can't be had here.
Namespace Esri.Apf.Common.IO
    Public Class TextFileIO

        Public Shared Function GetFileAsString(ByVal sFile As String) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Sub PutFileAsString(ByVal sFile As String, ByVal sContent As String)
            Throw New NotImplementedException()
        End Sub

        Public Shared Sub GetFileInfo(ByVal sFile As String, ByRef sDate As String, ByRef sTime As String)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
