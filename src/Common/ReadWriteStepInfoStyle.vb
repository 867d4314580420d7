Namespace Common
    Public Class ReadWriteStepInfoStyle

        Public Shared Function MakeStyle(ByVal sName As String, ByVal bIsDefault As Boolean, ByVal imgDefault As Image, ByVal imgOpen As Image, ByVal imgSelected As Image) As StepInfoStyle
            Throw New NotImplementedException()
        End Function

        Public Shared Function ReadStylesFromFile(ByVal sFile As String) As IList
            Throw New NotImplementedException()
        End Function

        Public Shared Sub SaveCustomStylesToFile(ByVal styles As IList)
            Throw New NotImplementedException()
        End Sub

        Public Shared Sub ExportStylesToFile(ByVal styles As StepInfoStyleList, ByVal sFile As String)
            Throw New NotImplementedException()
        End Sub

    End Class
End Namespace
