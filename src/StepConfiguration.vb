Imports System.Collections.Specialized
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' The one configuration that all steps share: the styles, and what the host's open map holds
''' (its data frames, their layers and their templates), against which steps are validated.
''' </summary>
Public Class StepConfiguration

    Private Shared mInstance As StepConfiguration
    Private mStyleManager As StyleManager
    ' The open map: data frame names in map order; per data frame (names without regard to case)
    ' an ArrayList of LayerItemConfig and an ArrayList of StepTemplateInfo.
    Private mcolDataFrames As New ArrayList
    Private mLayers As Hashtable = CollectionsUtil.CreateCaseInsensitiveHashtable()
    Private mTemplates As Hashtable = CollectionsUtil.CreateCaseInsensitiveHashtable()

    ''' <summary>
    ''' The shared configuration, made on first use.
    ''' </summary>
    Public Shared ReadOnly Property Instance As StepConfiguration
        Get
            If mInstance Is Nothing Then
                mInstance = New StepConfiguration
            End If
            Return mInstance
        End Get
    End Property

    ''' <summary>
    ''' The one StyleManager that all controls share, made on first use.
    ''' </summary>
    Public ReadOnly Property StyleManager As StyleManager
        Get
            If Me.mStyleManager Is Nothing Then
                Me.mStyleManager = New StyleManager()
            End If
            Return Me.mStyleManager
        End Get
    End Property

    ''' <summary>
    ''' Replaces what is known of the open map with the map description in sFile: a "map" element
    ''' holding one "dataframe" element per data frame (attribute name), each holding one "layer"
    ''' element per layer (attribute name), each layer holding one "subtype" element per subtype
    ''' and one "template" element per feature template (attribute name), for example
    ''' &lt;map&gt;&lt;dataframe name="Layers"&gt;&lt;layer name="Roads"&gt;&lt;subtype name="Paved"/&gt;&lt;template name="Road"/&gt;&lt;/layer&gt;&lt;/dataframe&gt;&lt;/map&gt;.
    ''' The first data frame is the map's active one. The host calls this when a map opens, and
    ''' again on RefreshConfiguration.
    ''' </summary>
    Public Sub LoadMapDescription(ByVal sFile As String)
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(sFile)

        Me.mcolDataFrames = New ArrayList
        Me.mLayers = CollectionsUtil.CreateCaseInsensitiveHashtable()
        Me.mTemplates = CollectionsUtil.CreateCaseInsensitiveHashtable()
        For Each xmlDataFrame As XmlElement In xmlDoc.DocumentElement.SelectNodes("dataframe")
            Dim sDataFrame As String = xmlDataFrame.GetAttribute("name")
            Dim colLayers As New ArrayList
            Dim colTemplates As New ArrayList
            For Each xmlLayer As XmlElement In xmlDataFrame.SelectNodes("layer")
                Dim sLayer As String = xmlLayer.GetAttribute("name")
                Dim colSubtypes As New StringCollection
                For Each xmlSubtype As XmlElement In xmlLayer.SelectNodes("subtype")
                    colSubtypes.Add(xmlSubtype.GetAttribute("name"))
                Next
                colLayers.Add(New LayerItemConfig(sLayer, colSubtypes))
                For Each xmlTemplate As XmlElement In xmlLayer.SelectNodes("template")
                    Dim pTemplate As New StepTemplateInfo
                    pTemplate.LayerName = sLayer
                    pTemplate.TemplateName = xmlTemplate.GetAttribute("name")
                    colTemplates.Add(pTemplate)
                Next
            Next
            Me.mcolDataFrames.Add(sDataFrame)
            Me.mLayers(sDataFrame) = colLayers
            Me.mTemplates(sDataFrame) = colTemplates
        Next
    End Sub

    ''' <summary>
    ''' The names (String) of the open map's data frames.
    ''' </summary>
    Public Function GetDataFrameNames() As IList
        Return Me.mcolDataFrames
    End Function

    ''' <summary>
    ''' The layers (LayerItemConfig) of the named data frame, or of the active one for "". Empty
    ''' when the map has no such data frame.
    ''' </summary>
    Public Function GetLayerItems(ByVal sDataFrame As String) As IList
        Return Me.GetDataFrameList(Me.mLayers, sDataFrame)
    End Function

    ''' <summary>
    ''' The feature templates (StepTemplateInfo: layer and template name) of the named data
    ''' frame's layers, or of the active one's for "". Empty when the map has no such data frame.
    ''' </summary>
    Public Function GetCompositeTemplates(ByVal sDataFrame As String) As IList
        Return Me.GetDataFrameList(Me.mTemplates, sDataFrame)
    End Function

    Private Function GetDataFrameList(ByVal pLists As Hashtable, ByVal sDataFrame As String) As IList
        If sDataFrame = "" AndAlso Me.mcolDataFrames.Count > 0 Then
            sDataFrame = Me.mcolDataFrames(0)
        End If
        If sDataFrame <> "" AndAlso pLists.ContainsKey(sDataFrame) Then
            Return pLists(sDataFrame)
        End If
        Return New ArrayList
    End Function

End Class
