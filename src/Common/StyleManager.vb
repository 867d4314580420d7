Imports System.Collections.Specialized

Namespace Common
    Public Class StyleManager

        Public Event StylesUpdated(ByVal sender As Object, ByVal e As EventArgs)

        Public Shared ReadOnly msDefaultStyles As String()

        Public Shared ReadOnly Property StepInfoStyleFolder As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Shared ReadOnly Property TaskManagerStyleExt As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Shared Function IsReservedStyleName(ByVal sName As String) As Boolean
            Throw New NotImplementedException()
        End Function

        Public ReadOnly Property ImageList As ImageList
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property RootStyle As StepInfoStyle
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property ParentStyle As StepInfoStyle
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property TaskStyle As StepInfoStyle
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property WarningStyle As StepInfoStyle
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property RemovedStyles As StringCollection
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property SavedStyles As StringCollection
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property StepInfoStyles As IList
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Function FindStyle(ByVal sName As String) As StepInfoStyle
            Throw New NotImplementedException()
        End Function

        Public Function DefaultStyle(ByVal sName As String) As StepInfoStyle
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateStyleImageIndeces(ByVal pStyle As StepInfoStyle)
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAllStyleImageIndeces()
            Throw New NotImplementedException()
        End Sub

        Public Sub Add(ByVal pStyle As StepInfoStyle, ByVal bOverwrite As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Sub ReadStyleFile(ByVal sFile As String, ByVal bOverwrite As Boolean, ByVal bFlag As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Sub ResetSessionStyleLists()
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
