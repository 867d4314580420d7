Imports System.Text
Imports System.Xml

''' <summary>
''' The step model: a step's elements written by WorkflowWriter read back through the reader's
''' path, the editing-environment rules, and the jobs of the control that go through StepInfo.
''' </summary>
Public Class StepModelTests

    Private Const sStepXml As String =
        "<task_step><name>Digitize &lt;parcel&gt; &amp; check</name>" &
        "<description>{\rtf1\ansi Line one\par" & vbCrLf & "Line two\par}</description>" &
        "<arcmapcmditem>esriEditor.SketchTool;Editor;Sketch</arcmapcmditem>" &
        "<arcmapgpitem>Analysis Tools;Buffer_analysis</arcmapgpitem>" &
        "<dataframe>Layers</dataframe>" &
        "<layer name=""Parcels"" vertex=""True"" edge=""False"" end=""True"" visible=""True"" selectable=""False"" tochighlight=""True""/>" &
        "<targetlayer layer=""Parcels"" target=""Parcels"" subtype=""Residential"" dataframe=""Layers""/>" &
        "<template layer=""Parcels"" name=""Lot""/>" &
        "<forceproperties>True</forceproperties><unknown>ignored</unknown></task_step>"

    Private Shared Function StepFromXml(ByVal sXml As String) As StepInfo
        Dim doc As New XmlDocument()
        doc.LoadXml(sXml)
        Return New StepInfo(doc.DocumentElement)
    End Function

    Private Shared Function PropertiesXml(ByVal pStep As StepInfo, ByVal bUsingEditTemplates As Boolean) As String
        Dim sb As New StringBuilder()
        pStep.WriteToWorkflowXMLString(sb, bUsingEditTemplates, "  ")
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub WrittenWorkflow_ReadsBackWithItsStepsNestingAndProperties()
        Dim tvw As New TreeView()
        Dim pRoot As New StepInfo("Edit parcels")
        pRoot.Description.Description = "Plain text"
        Dim pStep As StepInfo = StepFromXml(sStepXml)
        Dim nodeRoot As TreeNode = tvw.Nodes.Add(pRoot.Name)
        nodeRoot.Tag = pRoot
        Dim nodeStep As TreeNode = nodeRoot.Nodes.Add(pStep.Name)
        nodeStep.Tag = pStep
        nodeStep.Nodes.Add("Child").Tag = New StepInfo("Child")

        Dim sXml As String = New WorkflowWriter().WriteWorkflowToString(nodeRoot, False)

        Dim pReader As New WorkflowReader()
        pReader.LoadWorkflowXML(Nothing, Nothing, sXml, False)
        Assert.Equal("Edit parcels", pReader.ReadFirstNodeXML(sXml))
        Dim doc As New XmlDocument()
        doc.LoadXml(sXml)
        Dim xRoot As XmlNode = doc.SelectSingleNode("/root/root_task")
        Dim xStep As XmlNode = xRoot.SelectSingleNode("task_step")
        Assert.Equal("Child", xStep.SelectSingleNode("task_step/name").InnerText)
        Assert.Equal("Plain text", New StepInfo(xRoot).Description.Description)
        Dim pRead As New StepInfo(xStep)
        Assert.Equal(pStep.Name, pRead.Name)
        Assert.Equal(pStep.Description.Description, pRead.Description.Description)
        Assert.Equal(PropertiesXml(pStep, True), PropertiesXml(pRead, True))
        ' The writer without a host writes for editing with templates; without them, the target layer.
        Dim pReadTarget As StepInfo = StepFromXml("<task_step>" & PropertiesXml(pStep, False) & "</task_step>")
        Assert.Equal(PropertiesXml(pStep, False), PropertiesXml(pReadTarget, False))
    End Sub

    <Fact>
    Public Sub EditingEnvironment_DecidesWhichMapPropertiesAreUnsupportedAndWritten()
        Dim pStep As StepInfo = StepFromXml(sStepXml)
        Assert.Contains("<targetlayer", PropertiesXml(pStep, False))
        Assert.DoesNotContain("<template", PropertiesXml(pStep, False))
        Assert.Contains("<template", PropertiesXml(pStep, True))
        Assert.DoesNotContain("<targetlayer", PropertiesXml(pStep, True))

        ' With templates: the target layer and, without classic snapping, the snapping flags.
        Assert.True(pStep.ContainsUnsupportedElements(True, False))
        Assert.Equal(2, pStep.UnsupportedElements.Count)
        Assert.Contains("Parcels,Residential", pStep.UnsupportedElements(0))
        Assert.Contains("Parcels", pStep.UnsupportedElements(1))
        ' Without templates but with classic snapping: only the template.
        Assert.True(pStep.ContainsUnsupportedElements(False, True))
        Assert.Equal(1, pStep.UnsupportedElements.Count)
        Assert.Contains("Lot", pStep.UnsupportedElements(0))

        pStep.ClearUnsupportedElements(False)
        Assert.False(pStep.ContainsUnsupportedElements())
        Assert.Null(pStep.TemplateItem)
        Assert.NotNull(pStep.TargetLayer)
        Assert.False(pStep.ContainsUnsupportedElements(False, True))

        pStep.ClearArcGISProperties()
        Dim sXml As String = PropertiesXml(pStep, False)
        Assert.DoesNotContain("arcmap", sXml)
        Assert.DoesNotContain("layer", sXml)
        Assert.Equal("", pStep.DataFrame)
    End Sub

    <Fact>
    Public Sub DescriptionTextLength_CountsThePlainTextOfRtf()
        Dim pDesc As New DescriptionItem()
        Assert.Equal(0, pDesc.DescriptionTextLength)
        pDesc.Description = "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Hello \b world\b0}"
        Assert.Equal("Hello world".Length, pDesc.DescriptionTextLength)
        pDesc.Description = "Hello"
        Assert.Equal(5, pDesc.DescriptionTextLength)
    End Sub

    <Fact>
    Public Sub DynamicXSLT_RewritesOldCommandIdsOnTopOfTheDefaultTransform()
        Dim ids As New Specialized.OrderedDictionary()
        ids.Add("OldVendor.ZoomCmd", "NewVendor.ZoomCmd")
        Dim xslt As XmlDocument = New DynamicXSLT(TestHost.DataFile("Identity.xslt")).BuildXSLT(ids)
        Dim transform As New Xsl.XslCompiledTransform()
        transform.Load(xslt)
        Dim sw As New StringWriter()
        Using reader As XmlReader = XmlReader.Create(New StringReader(
            "<root><root_task><name>W</name><arcmapcmditem>OldVendor.ZoomCmd;Tools;Zoom</arcmapcmditem>" &
            "<arcmapcmditem>Other.Cmd;Tools;Other</arcmapcmditem></root_task></root>"))
            transform.Transform(reader, Nothing, sw)
        End Using
        Assert.Contains("<arcmapcmditem>NewVendor.ZoomCmd;Tools;Zoom</arcmapcmditem>", sw.ToString())
        Assert.Contains("<arcmapcmditem>Other.Cmd;Tools;Other</arcmapcmditem>", sw.ToString())
    End Sub

End Class
