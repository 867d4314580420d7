Public Class DynamicXSLT

    Public Sub New(ByVal sTransformFile As String)
        Throw New NotImplementedException()
    End Sub

    Public Function BuildXSLT(ByVal customIds As IDictionary) As XmlDocument
        Throw New NotImplementedException()
    End Function

End Class
