' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.IO), which can't be had here.
Imports System.IO

Namespace Esri.Apf.Common.IO
    ''' <summary>
    ''' Splits and joins file paths. Both "\" and "/" count as folder separators, so paths
    ''' written with either work.
    ''' </summary>
    Public Class FileName

        Private Shared ReadOnly macSeparators As Char() = {"\"c, "/"c, Path.DirectorySeparatorChar}

        ''' <summary>
        ''' The path with a folder separator at its end, added only when it has none.
        ''' </summary>
        Public Shared Function EnsureHasTrailingSeparator(ByVal sPath As String) As String
            If sPath.Length > 0 AndAlso Array.IndexOf(macSeparators, sPath.Chars(sPath.Length - 1)) >= 0 Then
                Return sPath
            End If
            Return sPath & Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' The name of a new, empty file in the temp folder. The file is created.
        ''' </summary>
        Public Shared Function GetTempFileName() As String
            Return Path.GetTempFileName()
        End Function

        ''' <summary>
        ''' The folder part of sFile, with its trailing separator when bTrailingSeparator is True;
        ''' "" when sFile has no folder part.
        ''' </summary>
        Public Shared Function GetPathFromFile(ByVal sFile As String, ByVal bTrailingSeparator As Boolean) As String
            Dim iPos As Integer = sFile.LastIndexOfAny(macSeparators)
            If iPos < 0 Then Return ""
            If bTrailingSeparator OrElse iPos = 0 Then Return sFile.Substring(0, iPos + 1)
            Return sFile.Substring(0, iPos)
        End Function

        ''' <summary>
        ''' The part of sPath after its last folder separator.
        ''' </summary>
        Public Shared Function GetFileNameFromPath(ByVal sPath As String) As String
            Return sPath.Substring(sPath.LastIndexOfAny(macSeparators) + 1)
        End Function

        ''' <summary>
        ''' True when sFile names a folder (or a drive) as well as the file.
        ''' </summary>
        Public Shared Function HasPath(ByVal sFile As String) As Boolean
            Return sFile.IndexOfAny(macSeparators) >= 0 OrElse sFile.IndexOf(":"c) >= 0
        End Function

    End Class
End Namespace
