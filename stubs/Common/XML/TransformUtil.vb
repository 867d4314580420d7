' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.XML), which can't be had here.
Namespace Esri.Apf.Common.XML
    Public Class TransformUtil

        Public Sub New(ByVal xslt As XmlDocument, ByVal bOutputXML As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Sub New(ByVal sTransformFile As String, ByVal bOutputXML As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Function TransformXML(ByVal sXml As String) As String
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
