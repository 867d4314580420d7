Imports System.Collections.Specialized
Imports System.Text
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' One step of a workflow: a root_task or task_step of the workflow XML, shown as one node of the
''' tree. It holds the step's name, description and style, the ArcMap commands and geoprocessing
''' tools it runs, and its map properties (data frame, layers, target layer, template), which the
''' host applies when the step runs.
''' </summary>
''' <remarks>
''' Per-step elements, each on one line: name, description, style, arcmapcmditem
''' ("ProgID;Category;Caption", any number), arcmapgpitem ("Toolbox;Tool", any number),
''' dataframe, layer (attributes name, vertex, edge, end, visible, selectable, tochighlight),
''' targetlayer (attributes layer, target, subtype, dataframe), template (attributes layer, name),
''' forceproperties. Other elements are ignored when read.
''' </remarks>
Public Class StepInfo

    Public Enum enumStepEvaluation
        enumUndefined
        enumEvaluate
        enumIgnore
        enumInvalid
        enumEvalMandatory
        enumEvalWarning
    End Enum

    Public Enum enumStepStatus
        enumNotExecuted
        enumStepExecuted
        enumDisabledExecuted
    End Enum

    Private mDescription As New DescriptionItem
    Private mLinkedSteps As New ArrayList
    Private mUnsupportedElements As New StringCollection
    ' The ArcMap command items and geoprocessing tools, as written in the file.
    Private mCommandItems As New StringCollection
    Private mGPItems As New StringCollection
    Private mLayerInfo As New ArrayList
    Private mTemplateItem As StepTemplateInfo = Nothing

#Region "Construction and XML"

    ''' <summary>
    ''' A new step with the given label and nothing else set.
    ''' </summary>
    Public Sub New(ByVal sName As String)
        Me.Name = sName
    End Sub

    ''' <summary>
    ''' Reads the step's own elements from a root_task or task_step node. Its child task_step
    ''' elements are not read here: the reader makes a step of each.
    ''' </summary>
    Public Sub New(ByVal xmlStepNode As XmlNode)
        For Each node As XmlNode In xmlStepNode.ChildNodes
            Select Case node.Name
                Case "name"
                    Me.Name = node.InnerText
                Case "description"
                    Me.Description.Description = node.InnerText
                Case "style"
                    Me.NodeStyle = StepConfiguration.Instance.StyleManager.FindStyle(node.InnerText)
                Case "arcmapcmditem"
                    mCommandItems.Add(node.InnerText)
                Case "arcmapgpitem"
                    mGPItems.Add(node.InnerText)
                Case "dataframe"
                    Me.DataFrame = node.InnerText
                Case "layer"
                    mLayerInfo.Add(New LayerInfo(ReadAttribute(node, "name"), "", ReadFlag(node, "vertex"), ReadFlag(node, "edge"), ReadFlag(node, "end"), _
                                                 ReadFlag(node, "visible"), ReadFlag(node, "selectable"), ReadFlag(node, "tochighlight")))
                Case "targetlayer"
                    Me.TargetLayer = New TargetLayerItem()
                    Me.TargetLayer.LayerName = ReadAttribute(node, "layer")
                    Me.TargetLayer.TargetLayer = ReadAttribute(node, "target")
                    Me.TargetLayer.TargetLayerSubtype = ReadAttribute(node, "subtype")
                    Me.TargetLayer.DataFrameName = ReadAttribute(node, "dataframe")
                Case "template"
                    mTemplateItem = New StepTemplateInfo()
                    mTemplateItem.LayerName = ReadAttribute(node, "layer")
                    mTemplateItem.TemplateName = ReadAttribute(node, "name")
                Case "forceproperties"
                    Me.ForceProperties = CBool(node.InnerText)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Writes the step's own elements, one line each starting with sIndent, the texts XML-escaped
    ''' (line breaks as character references, so a description keeps its line breaks). The
    ''' enclosing root_task or task_step and the child steps are the writer's. The target layer is
    ''' written only when editing without templates, the template only when editing with them.
    ''' </summary>
    Public Sub WriteToWorkflowXMLString(ByVal sBuf As StringBuilder, ByVal bUsingEditTemplates As Boolean, ByVal sIndent As String)
        sBuf.Append(sIndent & "<name>" & StepInfoGlobal.EscapeXml(Me.Name) & "</name>" & vbNewLine)
        sBuf.Append(sIndent & "<description>" & StepInfoGlobal.EscapeXml(Me.Description.Description) & "</description>" & vbNewLine)
        If Me.NodeStyle IsNot Nothing Then
            sBuf.Append(sIndent & "<style>" & StepInfoGlobal.EscapeXml(Me.NodeStyle.Name) & "</style>" & vbNewLine)
        End If
        For Each sItem As String In mCommandItems
            sBuf.Append(sIndent & "<arcmapcmditem>" & StepInfoGlobal.EscapeXml(sItem) & "</arcmapcmditem>" & vbNewLine)
        Next
        For Each sItem As String In mGPItems
            sBuf.Append(sIndent & "<arcmapgpitem>" & StepInfoGlobal.EscapeXml(sItem) & "</arcmapgpitem>" & vbNewLine)
        Next
        If Me.DataFrame.Length > 0 Then
            sBuf.Append(sIndent & "<dataframe>" & StepInfoGlobal.EscapeXml(Me.DataFrame) & "</dataframe>" & vbNewLine)
        End If
        For Each pLayer As LayerInfo In mLayerInfo
            sBuf.Append(sIndent & "<layer name=""" & StepInfoGlobal.EscapeXml(pLayer.Name) & """ vertex=""" & pLayer.Vertex.ToString & """ edge=""" & pLayer.Edge.ToString & _
                        """ end=""" & pLayer.End.ToString & """ visible=""" & pLayer.Visibility.ToString & """ selectable=""" & pLayer.Selectable.ToString & _
                        """ tochighlight=""" & pLayer.TOCHighlight.ToString & """/>" & vbNewLine)
        Next
        If Me.TargetLayer IsNot Nothing AndAlso Not bUsingEditTemplates Then
            sBuf.Append(sIndent & "<targetlayer layer=""" & StepInfoGlobal.EscapeXml(Me.TargetLayer.LayerName) & """ target=""" & StepInfoGlobal.EscapeXml(Me.TargetLayer.TargetLayer) & _
                        """ subtype=""" & StepInfoGlobal.EscapeXml(Me.TargetLayer.TargetLayerSubtype) & """ dataframe=""" & StepInfoGlobal.EscapeXml(Me.TargetLayer.DataFrameName) & """/>" & vbNewLine)
        End If
        If mTemplateItem IsNot Nothing AndAlso bUsingEditTemplates Then
            sBuf.Append(sIndent & "<template layer=""" & StepInfoGlobal.EscapeXml(mTemplateItem.LayerName) & """ name=""" & StepInfoGlobal.EscapeXml(mTemplateItem.TemplateName) & """/>" & vbNewLine)
        End If
        If Me.ForceProperties Then
            sBuf.Append(sIndent & "<forceproperties>True</forceproperties>" & vbNewLine)
        End If
    End Sub

    Private Shared Function ReadAttribute(ByVal node As XmlNode, ByVal sName As String) As String
        Dim attr As XmlAttribute = node.Attributes(sName)
        If attr Is Nothing Then Return ""
        Return attr.Value
    End Function

    Private Shared Function ReadFlag(ByVal node As XmlNode, ByVal sName As String) As Boolean
        Dim sValue As String = ReadAttribute(node, sName)
        Return sValue.Length > 0 AndAlso CBool(sValue)
    End Function

#End Region

#Region "Properties"

    ''' <summary>
    ''' The step's label in the tree.
    ''' </summary>
    Public Property Name As String = ""

    ''' <summary>
    ''' The tree node that shows the step (its Tag is this step); Nothing until it is added.
    ''' </summary>
    Public Property TreeNode As TreeNode

    ''' <summary>
    ''' The step's description, RTF or plain text; the object itself is kept and edited in place.
    ''' </summary>
    Public ReadOnly Property Description As DescriptionItem
        Get
            Return mDescription
        End Get
    End Property

    Public Property Status As StepInfo.enumStepStatus = enumStepStatus.enumNotExecuted

    Public Property Evaluation As StepInfo.enumStepEvaluation = enumStepEvaluation.enumUndefined

    ''' <summary>
    ''' Why the step can't run now, shown in its status tooltip.
    ''' </summary>
    Public Property EvaluationMessage As String = ""

    ''' <summary>
    ''' The step's style; Nothing shows the default style for its place in the tree.
    ''' </summary>
    Public Property NodeStyle As StepInfoStyle

    ''' <summary>
    ''' A read-only step (the warning in front of a workflow with unsupported elements) can't be
    ''' edited and is not saved.
    ''' </summary>
    Public Property [ReadOnly] As Boolean

    ''' <summary>
    ''' The steps shown and closed together with this one (a warning step and its workflow).
    ''' </summary>
    Public ReadOnly Property LinkedSteps As ArrayList
        Get
            Return mLinkedSteps
        End Get
    End Property

    Public Sub AddLinkedStep(ByVal pStep As StepInfo)
        mLinkedSteps.Add(pStep)
    End Sub

    ''' <summary>
    ''' The steps after this one in the tree, in tree order (children before the next sibling)
    ''' across the following workflows; empty for a step that is not in a tree.
    ''' </summary>
    Public ReadOnly Property FollowingSteps As ArrayList
        Get
            Dim pSteps As New ArrayList
            If Me.TreeNode Is Nothing OrElse Me.TreeNode.TreeView Is Nothing Then Return pSteps
            Dim bStarted As Boolean = False
            For Each pNode As TreeNode In Me.TreeNode.TreeView.Nodes
                Me.CollectFollowingSteps(pSteps, pNode, bStarted)
            Next
            Return pSteps
        End Get
    End Property

    Private Sub CollectFollowingSteps(ByVal pSteps As ArrayList, ByVal pNode As TreeNode, ByRef bStarted As Boolean)
        If bStarted Then
            pSteps.Add(pNode.Tag)
        ElseIf pNode Is Me.TreeNode Then
            bStarted = True
        End If
        For Each pChild As TreeNode In pNode.Nodes
            Me.CollectFollowingSteps(pSteps, pChild, bStarted)
        Next
    End Sub

    ''' <summary>
    ''' Steps are not ordered: 0 tells that obj is this very step, any other object gives 1.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer
        If obj Is Me Then Return 0
        Return 1
    End Function

#End Region

#Region "Map properties"

    ''' <summary>
    ''' The data frame the step works in; "" when none.
    ''' </summary>
    Public Property DataFrame As String = ""

    ''' <summary>
    ''' The layers the step sets (LayerInfo items).
    ''' </summary>
    Public ReadOnly Property LayerInfo As ArrayList
        Get
            Return mLayerInfo
        End Get
    End Property

    ''' <summary>
    ''' Whether the host applies the step's map properties even where the map already differs.
    ''' </summary>
    Public Property ForceProperties As Boolean

    ''' <summary>
    ''' The edit target, used when editing without templates; Nothing when none.
    ''' </summary>
    Public Property TargetLayer As TargetLayerItem

    ''' <summary>
    ''' The feature template, used when editing with templates; Nothing when none.
    ''' </summary>
    Public ReadOnly Property TemplateItem As StepTemplateInfo
        Get
            Return mTemplateItem
        End Get
    End Property

    ''' <summary>
    ''' Drops the commands, tools and map properties, as for a step that becomes a workflow root.
    ''' </summary>
    Public Sub ClearArcGISProperties()
        mCommandItems.Clear()
        mGPItems.Clear()
        Me.DataFrame = ""
        mLayerInfo.Clear()
        Me.TargetLayer = Nothing
        mTemplateItem = Nothing
        Me.ForceProperties = False
    End Sub

    ''' <summary>
    ''' The step's properties, one per line, as the Shift+click popup shows them; the target
    ''' layer, template and snapping show only where the editing environment uses them.
    ''' </summary>
    Public Function ToStringInternal(ByVal bUsingEditTemplates As Boolean, ByVal bUsingClassicSnapping As Boolean) As String
        Dim sb As New StringBuilder()
        sb.Append("Name: " & Me.Name & vbNewLine)
        If Me.NodeStyle IsNot Nothing Then sb.Append("Style: " & Me.NodeStyle.Name & vbNewLine)
        For Each sItem As String In mCommandItems
            sb.Append("Command: " & sItem & vbNewLine)
        Next
        For Each sItem As String In mGPItems
            sb.Append("Tool: " & sItem & vbNewLine)
        Next
        If Me.DataFrame.Length > 0 Then sb.Append("Data frame: " & Me.DataFrame & vbNewLine)
        For Each pLayer As LayerInfo In mLayerInfo
            sb.Append("Layer: " & pLayer.Name & " (visible " & pLayer.Visibility.ToString & ", selectable " & pLayer.Selectable.ToString & _
                      ", highlighted " & pLayer.TOCHighlight.ToString)
            If bUsingClassicSnapping Then
                sb.Append(", snap to vertex " & pLayer.Vertex.ToString & ", edge " & pLayer.Edge.ToString & ", end " & pLayer.End.ToString)
            End If
            sb.Append(")" & vbNewLine)
        Next
        If Me.TargetLayer IsNot Nothing AndAlso Not bUsingEditTemplates Then
            sb.Append("Target layer: " & TargetLayerText(Me.TargetLayer) & vbNewLine)
        End If
        If mTemplateItem IsNot Nothing AndAlso bUsingEditTemplates Then
            sb.Append("Template: " & mTemplateItem.TemplateName & " (" & mTemplateItem.LayerName & ")" & vbNewLine)
        End If
        If Me.ForceProperties Then sb.Append("Force properties: True" & vbNewLine)
        Return sb.ToString()
    End Function

    Private Shared Function TargetLayerText(ByVal pTarget As TargetLayerItem) As String
        Dim sText As String = pTarget.TargetLayer
        If pTarget.TargetLayerSubtype.Length > 0 Then sText &= "," & pTarget.TargetLayerSubtype
        Return sText & " (" & pTarget.DataFrameName & ")"
    End Function

#End Region

#Region "Unsupported elements"

    ''' <summary>
    ''' Whether the last check found elements that the editing environment doesn't support.
    ''' </summary>
    Public Function ContainsUnsupportedElements() As Boolean
        Return mUnsupportedElements.Count > 0
    End Function

    ''' <summary>
    ''' Collects into UnsupportedElements, one readable line each, what the editing environment
    ''' doesn't support: a target layer when editing with templates, a template when editing
    ''' without them, layer snapping flags without classic snapping.
    ''' </summary>
    Public Function ContainsUnsupportedElements(ByVal bUsingEditTemplates As Boolean, ByVal bUsingClassicSnapping As Boolean) As Boolean
        mUnsupportedElements.Clear()
        If Me.TargetLayer IsNot Nothing AndAlso bUsingEditTemplates Then
            mUnsupportedElements.Add("Target layer " & TargetLayerText(Me.TargetLayer) & " is not used when editing with templates")
        End If
        If mTemplateItem IsNot Nothing AndAlso Not bUsingEditTemplates Then
            mUnsupportedElements.Add("Template " & mTemplateItem.TemplateName & " (" & mTemplateItem.LayerName & ") is used only when editing with templates")
        End If
        If Not bUsingClassicSnapping Then
            For Each pLayer As LayerInfo In mLayerInfo
                If pLayer.Vertex Or pLayer.Edge Or pLayer.End Then
                    mUnsupportedElements.Add("Snapping on layer " & pLayer.Name & " is used only with classic snapping")
                End If
            Next
        End If
        Return Me.ContainsUnsupportedElements()
    End Function

    Public ReadOnly Property UnsupportedElements As StringCollection
        Get
            Return mUnsupportedElements
        End Get
    End Property

    ''' <summary>
    ''' Drops the collected lines and the target layer or template that the editing environment
    ''' doesn't use (they are shown as child steps by then).
    ''' </summary>
    Public Sub ClearUnsupportedElements(ByVal bUsingEditTemplates As Boolean)
        mUnsupportedElements.Clear()
        If bUsingEditTemplates Then
            Me.TargetLayer = Nothing
        Else
            mTemplateItem = Nothing
        End If
    End Sub

#End Region

End Class
