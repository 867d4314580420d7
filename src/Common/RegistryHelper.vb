Namespace Common
    Public Class RegistryHelper

        Public Sub New(ByVal sKeyPath As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub Open(ByVal bWritable As Boolean, ByVal bCreate As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public ReadOnly Property IsInitialized As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Function HasValue(ByVal sName As String) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Function GetValue(ByVal sName As String) As Object
            Throw New NotImplementedException()
        End Function

        Public Sub SetValue(ByVal sName As String, ByVal value As Object)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
