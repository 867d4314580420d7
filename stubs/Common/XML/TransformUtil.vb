' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.XML), which can't be had here.
Imports System.IO
Imports System.Text
Imports System.Xml.Xsl

Namespace Esri.Apf.Common.XML
    ''' <summary>
    ''' An XSLT stylesheet, compiled once, that transforms XML text. When the output is XML the
    ''' result is written as a UTF-8 XML document; otherwise the stylesheet's own output method
    ''' (html, text) decides its form.
    ''' </summary>
    Public Class TransformUtil

        Private ReadOnly mpTransform As New XslCompiledTransform()
        Private ReadOnly mbOutputXML As Boolean

        ''' <summary>
        ''' Compiles the stylesheet held in xslt.
        ''' </summary>
        Public Sub New(ByVal xslt As XmlDocument, ByVal bOutputXML As Boolean)
            Me.mpTransform.Load(xslt)
            Me.mbOutputXML = bOutputXML
        End Sub

        ''' <summary>
        ''' Compiles the stylesheet file; throws when it can't be read or compiled.
        ''' </summary>
        Public Sub New(ByVal sTransformFile As String, ByVal bOutputXML As Boolean)
            Using pStream As FileStream = File.OpenRead(sTransformFile)
                Using pReader As XmlReader = XmlReader.Create(pStream)
                    Me.mpTransform.Load(pReader)
                End Using
            End Using
            Me.mbOutputXML = bOutputXML
        End Sub

        ''' <summary>
        ''' The result of the stylesheet applied to the XML text sXml.
        ''' </summary>
        Public Function TransformXML(ByVal sXml As String) As String
            Using pInput As XmlReader = XmlReader.Create(New StringReader(sXml))
                If Me.mbOutputXML Then
                    Dim pSettings As New XmlWriterSettings()
                    pSettings.Encoding = New UTF8Encoding(False)
                    pSettings.Indent = Me.mpTransform.OutputSettings.Indent
                    pSettings.OmitXmlDeclaration = Me.mpTransform.OutputSettings.OmitXmlDeclaration
                    Using pStream As New MemoryStream()
                        Using pWriter As XmlWriter = XmlWriter.Create(pStream, pSettings)
                            Me.mpTransform.Transform(pInput, pWriter)
                        End Using
                        Return pSettings.Encoding.GetString(pStream.ToArray())
                    End Using
                End If
                Dim pOutput As New StringWriter()
                Me.mpTransform.Transform(pInput, Nothing, pOutput)
                Return pOutput.ToString()
            End Using
        End Function

    End Class
End Namespace
