Imports System.Collections.Specialized

Public Class TAMCommon

    Public Shared ReadOnly Property CurrentUserDataPath As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Shared ReadOnly Property AllUsersDataPath As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Shared ReadOnly Property CurrentUserTAMPath As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Shared ReadOnly Property AllUsersTAMPath As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Shared ReadOnly Property PreviousTAMs_CurrentUserDataPath As StringCollection
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Shared ReadOnly Property PreviousTAMs_AllUsersDataPath As StringCollection
        Get
            Throw New NotImplementedException()
        End Get
    End Property

End Class
