Imports Microsoft.Win32

Namespace Common
    ''' <summary>
    ''' Reads and writes the values of one key under HKEY_CURRENT_USER. Open the key first; when it
    ''' could not be opened IsInitialized is False.
    ''' </summary>
    Public Class RegistryHelper

        Private msKeyPath As String
        Private mpKey As RegistryKey = Nothing

        ''' <summary>
        ''' sKeyPath is relative to HKEY_CURRENT_USER, e.g. "SOFTWARE\ESRI\Applications\TaskAssistant".
        ''' </summary>
        Public Sub New(ByVal sKeyPath As String)
            msKeyPath = sKeyPath
        End Sub

        ''' <summary>
        ''' Opens the key, for writing when bWritable is set; bCreate creates a missing key (which
        ''' is then writable). A key that is missing or can't be opened leaves IsInitialized False.
        ''' </summary>
        Public Sub Open(ByVal bWritable As Boolean, ByVal bCreate As Boolean)
            Try
                If bCreate Then
                    mpKey = Registry.CurrentUser.CreateSubKey(msKeyPath)
                Else
                    mpKey = Registry.CurrentUser.OpenSubKey(msKeyPath, bWritable)
                End If
            Catch ex As Exception
                mpKey = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' True once Open has opened the key.
        ''' </summary>
        Public ReadOnly Property IsInitialized As Boolean
            Get
                Return Not mpKey Is Nothing
            End Get
        End Property

        Public Function HasValue(ByVal sName As String) As Boolean
            Return Not mpKey.GetValue(sName) Is Nothing
        End Function

        ''' <summary>
        ''' The value; Nothing when the key has no value of that name.
        ''' </summary>
        Public Function GetValue(ByVal sName As String) As Object
            Return mpKey.GetValue(sName)
        End Function

        ''' <summary>
        ''' Stores the value and writes the key out at once.
        ''' </summary>
        Public Sub SetValue(ByVal sName As String, ByVal value As Object)
            mpKey.SetValue(sName, value)
            mpKey.Flush()
        End Sub

    End Class
End Namespace
