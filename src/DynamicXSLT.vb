''' <summary>
''' Builds the XSLT that upgrades an old-format workflow: the default transform file, plus one
''' template per old command id that rewrites an arcmapcmditem starting with that id to start with
''' the new id instead (the rest of the item, ";Category;Caption", is kept).
''' </summary>
Public Class DynamicXSLT

    Private Const XSLNamespace As String = "http://www.w3.org/1999/XSL/Transform"

    Private msTransformFile As String

    ''' <summary>
    ''' sTransformFile is the default upgrade transform, an XSLT file.
    ''' </summary>
    Public Sub New(ByVal sTransformFile As String)
        msTransformFile = sTransformFile
    End Sub

    ''' <summary>
    ''' The default transform with a template added for each old id (key) → new id (value) of
    ''' customIds. A value that lists several ids, comma-separated, gives the first.
    ''' </summary>
    Public Function BuildXSLT(ByVal customIds As IDictionary) As XmlDocument
        Dim pDoc As New XmlDocument()
        pDoc.XmlResolver = Nothing
        pDoc.Load(msTransformFile)
        Dim sPrefix As String = pDoc.DocumentElement.GetPrefixOfNamespace(XSLNamespace)

        For Each de As DictionaryEntry In customIds
            Dim sOldId As String = CStr(de.Key)
            Dim sNewId As String = CStr(de.Value).Split(","c)(0)
            ' <xsl:template match="arcmapcmditem[starts-with(normalize-space(.),'old')]" priority="2">
            '   <xsl:copy><xsl:copy-of select="@*"/>
            '     <xsl:value-of select="concat('new',substring-after(normalize-space(.),'old'))"/>
            '   </xsl:copy>
            ' </xsl:template>
            Dim pTemplate As XmlElement = pDoc.CreateElement(sPrefix, "template", XSLNamespace)
            pTemplate.SetAttribute("match", "arcmapcmditem[starts-with(normalize-space(.),'" & sOldId & "')]")
            pTemplate.SetAttribute("priority", "2")
            Dim pCopy As XmlElement = pDoc.CreateElement(sPrefix, "copy", XSLNamespace)
            Dim pCopyOf As XmlElement = pDoc.CreateElement(sPrefix, "copy-of", XSLNamespace)
            pCopyOf.SetAttribute("select", "@*")
            Dim pValueOf As XmlElement = pDoc.CreateElement(sPrefix, "value-of", XSLNamespace)
            pValueOf.SetAttribute("select", "concat('" & sNewId & "',substring-after(normalize-space(.),'" & sOldId & "'))")
            pCopy.AppendChild(pCopyOf)
            pCopy.AppendChild(pValueOf)
            pTemplate.AppendChild(pCopy)
            pDoc.DocumentElement.AppendChild(pTemplate)
        Next

        Return pDoc
    End Function

End Class
