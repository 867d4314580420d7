' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.IO), which can't be had here.
Namespace Esri.Apf.Common.IO
    Public Class FileName

        Public Shared Function EnsureHasTrailingSeparator(ByVal sPath As String) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetTempFileName() As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetPathFromFile(ByVal sFile As String, ByVal bTrailingSeparator As Boolean) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function GetFileNameFromPath(ByVal sPath As String) As String
            Throw New NotImplementedException()
        End Function

        Public Shared Function HasPath(ByVal sFile As String) As Boolean
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
