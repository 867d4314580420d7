' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.IO), which can't be had here.
Imports System.IO

Namespace Esri.Apf.Common.IO
    ''' <summary>
    ''' Reads and writes whole text files.
    ''' </summary>
    Public Class TextFileIO

        ''' <summary>
        ''' The whole content of the file (UTF-8 unless the file starts with another byte order mark).
        ''' </summary>
        Public Shared Function GetFileAsString(ByVal sFile As String) As String
            Return File.ReadAllText(sFile)
        End Function

        ''' <summary>
        ''' Writes sContent as the whole file (UTF-8), replacing the file if it exists.
        ''' </summary>
        Public Shared Sub PutFileAsString(ByVal sFile As String, ByVal sContent As String)
            File.WriteAllText(sFile, sContent)
        End Sub

        ''' <summary>
        ''' The date and the time the file was last written, as short local date and time texts.
        ''' </summary>
        Public Shared Sub GetFileInfo(ByVal sFile As String, ByRef sDate As String, ByRef sTime As String)
            Dim dtWritten As DateTime = File.GetLastWriteTime(sFile)
            sDate = dtWritten.ToShortDateString()
            sTime = dtWritten.ToShortTimeString()
        End Sub

    End Class
End Namespace
