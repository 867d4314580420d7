' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.Logging), which can't be had here.
Imports System.IO

Namespace Esri.Apf.Common.Logging
    ''' <summary>
    ''' Writes time-stamped lines to a log file in the temp folder.
    ''' </summary>
    Public Class NewLogger

        Private Shared ReadOnly mpDefault As New NewLogger(Path.Combine(Path.GetTempPath(), "Esri.Apf.log"))
        Private ReadOnly msFile As String

        Public Sub New(ByVal sFile As String)
            msFile = sFile
        End Sub

        Public Shared ReadOnly Property DefaultLogger As NewLogger
            Get
                Return mpDefault
            End Get
        End Property

        Public Sub Log(ByVal sMsg As String)
            Try
                SyncLock Me
                    File.AppendAllText(msFile, DateTime.Now.ToString("s") & " " & sMsg & Environment.NewLine)
                End SyncLock
            Catch ex As IOException
                ' a log that can't be written must not stop the caller
            End Try
        End Sub

        Public Sub LogException(ByVal sMsg As String, ByVal ex As Exception)
            Log(sMsg & " " & ex.ToString())
        End Sub

    End Class
End Namespace
