''' <summary>
''' The frame and indentation of the workflow XML that WorkflowWriter and WorkflowInfo write.
''' </summary>
Public Class StepInfoGlobal

    ''' <summary>
    ''' One level of indentation: the workflow elements and the root_task tags sit one level in.
    ''' </summary>
    Public Shared ReadOnly sTab As String = New String(" "c, 4)

    ''' <summary>
    ''' Opens a workflow document: the XML declaration (paste and drop look for "&lt;?xml version")
    ''' and the root element.
    ''' </summary>
    Public Shared ReadOnly sHEADER As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbNewLine & "<root>" & vbNewLine

    ''' <summary>
    ''' Closes the root element that sHEADER opens.
    ''' </summary>
    Public Shared ReadOnly sFOOTER As String = "</root>" & vbNewLine

    Public Shared ReadOnly sIndentChar As Char = " "c

    ''' <summary>
    ''' The number of sIndentChar per level, as sTab.
    ''' </summary>
    Public Shared ReadOnly Indent As Integer = 4

    ''' <summary>
    ''' The text with the characters that XML markup takes (&amp; &lt; &gt; ") escaped, and line
    ''' breaks as character references, so a value (an RTF description too) reads back exactly.
    ''' </summary>
    Friend Shared Function EscapeXml(ByVal sText As String) As String
        If sText Is Nothing Then Return ""
        Return sText.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;") _
                    .Replace(vbCr, "&#13;").Replace(vbLf, "&#10;")
    End Function

End Class
