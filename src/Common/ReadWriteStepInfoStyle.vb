Imports System.IO
Imports System.Drawing.Imaging

Namespace Common
    ''' <summary>
    ''' Makes step styles, and reads and writes style files: the user's custom styles file in
    ''' StyleManager.StepInfoStyleFolder and the style file beside each workflow. A style file is
    ''' plain XML, one style element per style, its images as base64 PNG:
    ''' &lt;stepinfostyles&gt;&lt;style name="..." fontcolor="argb" fontstyle="Bold"&gt;&lt;image state="DefaultImage"&gt;...&lt;/image&gt;&lt;/style&gt;&lt;/stepinfostyles&gt;
    ''' </summary>
    Public Class ReadWriteStepInfoStyle

        Private Const msROOT As String = "stepinfostyles"
        Private Const msSTYLE As String = "style"
        Private Const msIMAGE As String = "image"

        ''' <summary>
        ''' A style with the given images for the normal, open and selected states.
        ''' </summary>
        Public Shared Function MakeStyle(ByVal sName As String, ByVal bIsDefault As Boolean, ByVal imgDefault As Image, ByVal imgOpen As Image, ByVal imgSelected As Image) As StepInfoStyle
            Dim pStyle As New StepInfoStyle(sName, bIsDefault)
            pStyle.StateImage(StepInfoStyle.enumStyleImage.DefaultImage) = imgDefault
            pStyle.StateImage(StepInfoStyle.enumStyleImage.OpenImage) = imgOpen
            pStyle.StateImage(StepInfoStyle.enumStyleImage.SelectedImage) = imgSelected
            Return pStyle
        End Function

        ''' <summary>
        ''' The styles in a style file, in file order.
        ''' </summary>
        Public Shared Function ReadStylesFromFile(ByVal sFile As String) As IList
            Dim pStyles As New ArrayList()
            Dim pDoc As New XmlDocument()
            pDoc.Load(sFile)
            For Each pNode As XmlElement In pDoc.SelectNodes("/" & msROOT & "/" & msSTYLE)
                Dim pStyle As New StepInfoStyle(pNode.GetAttribute("name"), pNode.GetAttribute("isdefault") = "True")
                If pNode.HasAttribute("fontcolor") Then
                    pStyle.FontColor = Color.FromArgb(CInt(pNode.GetAttribute("fontcolor")))
                End If
                If pNode.HasAttribute("fontstyle") Then
                    pStyle.FontStyle = CType([Enum].Parse(GetType(FontStyle), pNode.GetAttribute("fontstyle")), FontStyle)
                End If
                For Each pImageNode As XmlElement In pNode.SelectNodes(msIMAGE)
                    Dim eState As StepInfoStyle.enumStyleImage = CType([Enum].Parse(GetType(StepInfoStyle.enumStyleImage), pImageNode.GetAttribute("state")), StepInfoStyle.enumStyleImage)
                    Using ms As New MemoryStream(Convert.FromBase64String(pImageNode.InnerText))
                        Using img As Image = Image.FromStream(ms)
                            pStyle.StateImage(eState) = New Bitmap(img)
                        End Using
                    End Using
                Next
                pStyles.Add(pStyle)
            Next
            Return pStyles
        End Function

        ''' <summary>
        ''' Writes the user's styles to the custom styles file in StyleManager.StepInfoStyleFolder.
        ''' </summary>
        Public Shared Sub SaveCustomStylesToFile(ByVal styles As IList)
            Directory.CreateDirectory(StyleManager.StepInfoStyleFolder)
            WriteStyles(styles, StyleManager.CustomStylesFile)
        End Sub

        ''' <summary>
        ''' Writes the given styles to a style file, such as the one beside a workflow.
        ''' </summary>
        Public Shared Sub ExportStylesToFile(ByVal styles As StepInfoStyleList, ByVal sFile As String)
            WriteStyles(styles, sFile)
        End Sub

        Private Shared Sub WriteStyles(ByVal styles As IEnumerable, ByVal sFile As String)
            Dim pSettings As New XmlWriterSettings()
            pSettings.Indent = True
            Using pWriter As XmlWriter = XmlWriter.Create(sFile, pSettings)
                pWriter.WriteStartElement(msROOT)
                For Each pStyle As StepInfoStyle In styles
                    pWriter.WriteStartElement(msSTYLE)
                    pWriter.WriteAttributeString("name", pStyle.Name)
                    If pStyle.IsDefault Then pWriter.WriteAttributeString("isdefault", "True")
                    If Not pStyle.FontColor.IsEmpty Then
                        pWriter.WriteAttributeString("fontcolor", pStyle.FontColor.ToArgb().ToString())
                    End If
                    pWriter.WriteAttributeString("fontstyle", pStyle.FontStyle.ToString())
                    For Each eState As StepInfoStyle.enumStyleImage In [Enum].GetValues(GetType(StepInfoStyle.enumStyleImage))
                        If pStyle.StateImage(eState) IsNot Nothing Then
                            pWriter.WriteStartElement(msIMAGE)
                            pWriter.WriteAttributeString("state", eState.ToString())
                            Using ms As New MemoryStream()
                                pStyle.StateImage(eState).Save(ms, ImageFormat.Png)
                                pWriter.WriteString(Convert.ToBase64String(ms.ToArray()))
                            End Using
                            pWriter.WriteEndElement()
                        End If
                    Next
                    pWriter.WriteEndElement()
                Next
                pWriter.WriteEndElement()
            End Using
        End Sub

    End Class
End Namespace
