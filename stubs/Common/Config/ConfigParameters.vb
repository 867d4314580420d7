' Stand-in for the outside Esri.Apf framework (Esri.Apf.Common.Config), which can't be had here.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Text

Namespace Esri.Apf.Common.Config
    ''' <summary>
    ''' A named set of key/value settings, kept in XML as
    ''' &lt;Name&gt;&lt;Parameter name="key" value="value"/&gt;&lt;/Name&gt;.
    ''' </summary>
    Public Class ConfigParameters

        Private ReadOnly msName As String
        Private ReadOnly mpParams As New OrderedDictionary(StringComparer.OrdinalIgnoreCase)

        Public Sub New(ByVal sName As String)
            msName = sName
        End Sub

        ''' <summary>
        ''' Reads the first element named sName in the file; Nothing when there is none.
        ''' </summary>
        Public Shared Function ReadFromXMLFile(ByVal sName As String, ByVal sFile As String) As ConfigParameters
            Dim doc As New XmlDocument()
            doc.Load(sFile)
            Dim section As XmlNode = doc.SelectSingleNode("//" & sName)
            If section Is Nothing Then Return Nothing
            Dim pParams As New ConfigParameters(sName)
            For Each node As XmlNode In section.SelectNodes("Parameter")
                pParams.mpParams(node.Attributes("name").Value) = node.Attributes("value").Value
            Next
            Return pParams
        End Function

        Public Function HasParameter(ByVal sKey As String) As Boolean
            Return mpParams.Contains(sKey)
        End Function

        ''' <summary>
        ''' The value as text; "" when the key is missing.
        ''' </summary>
        Public Function ReadString(ByVal sKey As String) As String
            If Not mpParams.Contains(sKey) Then Return ""
            Return CStr(mpParams(sKey))
        End Function

        ''' <summary>
        ''' False when the key is missing or its value is not a Boolean.
        ''' </summary>
        Public Function ReadBoolean(ByVal sKey As String) As Boolean
            Dim bValue As Boolean
            Return Boolean.TryParse(ReadString(sKey), bValue) AndAlso bValue
        End Function

        Public WriteOnly Property WriteString(ByVal sKey As String) As String
            Set(ByVal value As String)
                mpParams(sKey) = value
            End Set
        End Property

        Public WriteOnly Property WriteBoolean(ByVal sKey As String) As Boolean
            Set(ByVal value As Boolean)
                mpParams(sKey) = value.ToString()
            End Set
        End Property

        ''' <summary>
        ''' The live settings: changes made here are the set's own.
        ''' </summary>
        Public ReadOnly Property RawParameters As IDictionary
            Get
                Return mpParams
            End Get
        End Property

        ''' <summary>
        ''' Adds the entries; a key that is already there gets "," and the new value appended.
        ''' </summary>
        Public Sub Add(ByVal entries As IDictionary)
            For Each de As DictionaryEntry In entries
                If mpParams.Contains(de.Key) Then
                    mpParams(de.Key) = CStr(mpParams(de.Key)) & "," & CStr(de.Value)
                Else
                    mpParams(de.Key) = CStr(de.Value)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Sets the entries, replacing the values of keys that are already there.
        ''' </summary>
        Public Sub Replace(ByVal entries As IDictionary)
            For Each de As DictionaryEntry In entries
                mpParams(de.Key) = CStr(de.Value)
            Next
        End Sub

        Public Sub Remove(ByVal sKey As String)
            mpParams.Remove(sKey)
        End Sub

        ''' <summary>
        ''' The set as an XML document that ReadFromXMLFile reads back; "" when it is empty.
        ''' </summary>
        Public Function WriteToXML(ByVal bIndent As Boolean) As String
            If mpParams.Count = 0 Then Return ""
            Dim settings As New XmlWriterSettings()
            settings.Indent = bIndent
            ' The text is written to files as UTF-8, so it must not declare the string's UTF-16.
            settings.OmitXmlDeclaration = True
            Dim sb As New StringBuilder()
            Using w As XmlWriter = XmlWriter.Create(New StringWriter(sb), settings)
                w.WriteStartElement(msName)
                For Each de As DictionaryEntry In mpParams
                    w.WriteStartElement("Parameter")
                    w.WriteAttributeString("name", CStr(de.Key))
                    w.WriteAttributeString("value", CStr(de.Value))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
            Return sb.ToString()
        End Function

    End Class
End Namespace
