Option Strict Off
Option Explicit On

Imports Esri.Apf.Windows
Imports Esri.Apf.Common.Logging
Imports Esri.Apf.Common.XML
Imports Esri.Apf.Common.IO

''' <summary>
''' Reads task-assistant workflow XML, detects old-format content, upgrades it through an XSLT
''' transform and loads the steps into the step tree of mta. Loading needs the constructor that
''' takes a TaskAssistant, while the format checks work without it.
''' </summary>
Friend Class WorkflowReader


    Private msUpgradeTransformFileName As String

    Private mpUpgradeTransform As TransformUtil
    Private mta As TaskAssistant
    Private mpCustomTransformIds As Esri.Apf.Common.Config.ConfigParameters
    ''' <summary>
    ''' If the config cannot be read, the transform name stays empty. An empty name fails the
    ''' File.Exists check in CheckTransformPath, so the user is later asked to pick a transform
    ''' file by hand.
    ''' </summary>
    Public Sub New()
        Try
            msUpgradeTransformFileName = TAConfig.Instance.DefaultTransformFile
        Catch ex As Exception
            msUpgradeTransformFileName = ""
            LogException("InitControl, exception reading config for TransformFile:", ex)
        End Try
    End Sub

    Public Sub New(ByVal ta As TaskAssistant)
        Me.New()
        mta = ta
    End Sub

    Private Function CreateReaderSettings() As Xml.XmlReaderSettings
        Dim settings As New Xml.XmlReaderSettings()
        ' DTDs are parsed, but with no resolver no external DTD or entity is fetched. Entity
        ' expansion is capped at 10,000,000 characters, and going past the cap raises an
        ' XmlException.
        settings.DtdProcessing = Xml.DtdProcessing.Parse
        settings.XmlResolver = Nothing
        settings.MaxCharactersFromEntities = 10000000
        Return settings
    End Function

    'Allow code to check if a given xml file is TAM workflow file or not
    Public Function IsTAMWorkflowFile(ByVal sFileName As String) As Boolean
        Dim docSource As Xml.XPath.XPathDocument = Nothing
        Try
            ' This is an ordinal, case-sensitive match, so "flow.XML" is rejected without
            ' being opened.
            If sFileName.EndsWith(".xml") = False Then
                Return False
            Else
                'sFileName is the one extension ".xml" do the validation
                Using xReader As Xml.XmlReader = Xml.XmlReader.Create(sFileName, CreateReaderSettings())
                    docSource = New Xml.XPath.XPathDocument(xReader)
                End Using
                Dim nav As Xml.XPath.XPathNavigator = docSource.CreateNavigator()

                'The below dialog entriesform and tasktask correspond to the old version of the workflow file.
                'If any one of these is present in the file then the file is an old version file.
                Dim nodeIter As Xml.XPath.XPathNodeIterator = nav.Select("//diventryform")
                ' The file counts as a workflow if it has any diventryform, or a
                ' /root/root_task, or a /root/task_step. Old-format files therefore also
                ' return True here.
                If nodeIter IsNot Nothing And nodeIter.Count > 0 Then
                    Return True
                Else
                    'Added test to check if it has root nodes and then task_step
                    nodeIter = nav.Select("/root/root_task")
                    If nodeIter IsNot Nothing And nodeIter.Count = 0 Then
                        nodeIter = nav.Select("/root/task_step")
                        If nodeIter IsNot Nothing And nodeIter.Count = 0 Then
                            Return False
                        End If
                    End If
                End If
                Return True
            End If
        Catch ex As Xml.XmlException
        Catch ex As Exception
            'For any other exception return as false
        Finally
            If docSource IsNot Nothing Then
                docSource = Nothing
            End If
        End Try
        ' Reached on parse errors or other failures, so an unreadable file is reported as not
        ' a workflow rather than raising.
        Return False
    End Function

    Private Function IsOldFormatWorkflowFile(ByVal sFileName As String) As Boolean
        Return FormatIsOld(sFileName, True)
    End Function

    Private Function IsOldFormatWorkflowXML(ByVal sWorkflowXML As String) As Boolean
        Return FormatIsOld(sWorkflowXML, False)
    End Function

    ''' <summary>
    ''' This overload is used by LoadWorkflow to tell old-format input from invalid input. Its
    ''' checks mirror the string overload below, so a rule added to one must be added to the
    ''' other.
    ''' </summary>
    Private Function FormatIsOld(ByVal domWorkflow As Xml.XmlDocument) As Boolean
        Dim node As Xml.XmlNode
        Dim sXPath As String

        ' This is the basic check to see if any of the known old format tam commands exist.
        ' If so, the option is presented to upgrade the workflow automatically.

        node = domWorkflow.DocumentElement.SelectSingleNode("//diventryform")
        If Not node Is Nothing Then Return True
        node = domWorkflow.DocumentElement.SelectSingleNode("//task_task")
        If Not node Is Nothing Then Return True

        ' check for any undesirable command starting with esricore. or esrisurveycore.
        sXPath = "//arcmapcmditem[starts-with(normalize-space(translate(.,'CS','cs')),'esricore.') or starts-with(normalize-space(translate(.,'CS','cs')),'esrisurveycore.')]"
        node = domWorkflow.SelectSingleNode(sXPath)
        If Not node Is Nothing Then Return True

        ' Starting in 10.1 beta 1 commands must not start with these
        sXPath = "//arcmapcmditem[starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.MeasureTool') or starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.Findcommand') or starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.IdentifyTool')]"
        node = domWorkflow.SelectSingleNode(sXPath)
        If Not node Is Nothing Then Return True

        ' old workflow can still have reference to tamchangearcmaptoc.ccmdparameter
        sXPath = "//arcmapcmditem[starts-with(normalize-space(.),'TamChangeArcMapTOC.CParameterCmd')]"
        node = domWorkflow.SelectSingleNode(sXPath)
        If Not node Is Nothing Then Return True

        ' Starting in 10.1 beta 3 some of the TOC Menu items are no longer supported.
        'SelectFeaturesTool.1;Select
        'DataGraphOptionsMenuItem.5;Set
        ' The reason being the controls were injected to TOC and the item position is available.
        sXPath = "//arcmapcmditem[starts-with(normalize-space(.),'esriArcMapUI.SelectFeaturesTool.1;Selection;Select Features') or starts-with(normalize-space(.),'esriArcMapUI.DataGraphOptionsMenuItem.5')]"
        node = domWorkflow.SelectSingleNode(sXPath)
        If Not node Is Nothing Then Return True

        'Workflow may consists of geoprocessing tools which needs to be tested
        'based on their behavior in 10.1
        sXPath = "//arcmapgpitem[starts-with(normalize-space(.),'Data Management Tools;SimplifyLine_management') or " _
        & "starts-with(normalize-space(.),'Data Management Tools;SimplifyPolygon_management') or " _
        & "starts-with(normalize-space(.),'Data Management Tools;SmoothLine_management') or " _
        & "starts-with(normalize-space(.),'Data Management Tools;SmoothPolygon_management') or " _
        & "starts-with(normalize-space(.),'Data Management Tools;SimplifyBuilding_management') or " _
        & " starts-with(normalize-space(.),'Data Management Tools;CollapseDualLinesToCenterline_management') or " _
        & "starts-with(normalize-space(.),'Data Management Tools;AggregatePolygons_management')]"
        node = domWorkflow.SelectSingleNode(sXPath)
        If Not node Is Nothing Then Return True

        sXPath = "//arcmapgpitem[starts-with(normalize-space(.),'Data Management Tools;ReconcileVersion_management')]"
        node = domWorkflow.SelectSingleNode(sXPath)
        If Not node Is Nothing Then Return True

        Dim sValue As String

        ' The custom ids are loaded once and cached for the life of this reader.
        ' UpgradeWorkflowXML reads the same cache to decide between a dynamically built XSLT
        ' and the plain transform file.
        If mpCustomTransformIds Is Nothing Then
            mpCustomTransformIds = GetTransformItems()
        End If
        If Not mpCustomTransformIds Is Nothing AndAlso mpCustomTransformIds.RawParameters.Count > 0 Then
            sXPath = "//arcmapcmditem["
            For Each sValue In mpCustomTransformIds.RawParameters.Keys
                sXPath &= "starts-with(normalize-space(.),'" & sValue & "') or "
            Next
            ' Drops the trailing " or " (4 characters) and closes the predicate. Keys "A" and
            ' "B" give //arcmapcmditem[starts-with(normalize-space(.),'A') or
            ' starts-with(normalize-space(.),'B')]. The Count > 0 guard keeps the predicate
            ' from ever being empty.
            sXPath = sXPath.Substring(0, sXPath.Length - 4) & "]"
            node = domWorkflow.SelectSingleNode(sXPath)
            If Not node Is Nothing Then Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' The document is parsed outside the Try, so a missing file or malformed XML propagates to
    ''' the caller. Failures during the XPath checks return False, which treats the content as
    ''' current format.
    ''' </summary>
    Private Function FormatIsOld(ByVal sContent As String, ByVal bIsFile As Boolean) As Boolean

        ' This is the basic check to see if any of the known old format tam commands exist.
        ' If so, the option is presented to upgrade the workflow automatically.
        Dim docSource As Xml.XPath.XPathDocument = Nothing
        If bIsFile Then
            Using xReader As Xml.XmlReader = Xml.XmlReader.Create(sContent, CreateReaderSettings())
                docSource = New Xml.XPath.XPathDocument(xReader)
            End Using
        Else
            Dim s As New IO.StringReader(sContent)
            Using xReader As Xml.XmlReader = Xml.XmlReader.Create(s, CreateReaderSettings())
                docSource = New Xml.XPath.XPathDocument(xReader)
            End Using
        End If

        Try

            Dim nav As Xml.XPath.XPathNavigator = docSource.CreateNavigator()
            'The below dialog entriesform and tasktask correspond to the old version of the workflow file.
            'If any one of these is present in the file then the file is an old version file.
            Dim nodeIter As Xml.XPath.XPathNodeIterator = nav.Select("//diventryform")
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If
            nodeIter = nav.Select("//task_task")
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If
            ' check for any undesirable command starting with esricore. or esrisurveycore.
            Dim sXPath As String
            sXPath = "//arcmapcmditem[starts-with(normalize-space(translate(.,'CS','cs')),'esricore.') or starts-with(normalize-space(translate(.,'CS','cs')),'esrisurveycore.')]"
            nodeIter = nav.Select(sXPath)
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If
            ' Starting in 10.1 beta 1 commands must not start with these
            sXPath = "//arcmapcmditem[starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.MeasureTool') or starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.Findcommand') or starts-with(normalize-space(translate(.,'CS','cs')),'esriArcMapUI.IdentifyTool')]"
            nodeIter = nav.Select(sXPath)
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If

            ' old workflow can still have reference to tamchangearcmaptoc.ccmdparameter
            sXPath = "//arcmapcmditem[starts-with(normalize-space(.),'TamChangeArcMapTOC.CParameterCmd')]"
            nodeIter = nav.Select(sXPath)
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If

            ' Starting in 10.1 beta 3 some of the TOC Menu items are no longer supported.
            'SelectFeaturesTool.1;Select
            'DataGraphOptionsMenuItem.5;Set
            ' The reason being the controls were injected to TOC and the item position is available.
            sXPath = "//arcmapcmditem[starts-with(normalize-space(.),'esriArcMapUI.SelectFeaturesTool.1;Selection;Select Features') or starts-with(normalize-space(.),'esriArcMapUI.DataGraphOptionsMenuItem.5')]"
            nodeIter = nav.Select(sXPath)
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If

            'Workflow may consists of geoprocessing tools which needs to be tested
            'based on their behavior in 10.1
            sXPath = "//arcmapgpitem[starts-with(normalize-space(.),'Data Management Tools;SimplifyLine_management') or " _
            & "starts-with(normalize-space(.),'Data Management Tools;SimplifyPolygon_management') or " _
            & "starts-with(normalize-space(.),'Data Management Tools;SmoothLine_management') or " _
            & "starts-with(normalize-space(.),'Data Management Tools;SmoothPolygon_management') or " _
            & "starts-with(normalize-space(.),'Data Management Tools;SimplifyBuilding_management') or " _
            & " starts-with(normalize-space(.),'Data Management Tools;CollapseDualLinesToCenterline_management') or " _
            & "starts-with(normalize-space(.),'Data Management Tools;AggregatePolygons_management')]"
            nodeIter = nav.Select(sXPath)
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If

            sXPath = "//arcmapgpitem[starts-with(normalize-space(.),'Data Management Tools;ReconcileVersion_management')]"
            nodeIter = nav.Select(sXPath)
            If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                Return True
            End If

            Dim sValue As String
            ' Reached only when every earlier check misses. When an earlier XPath already
            ' returned True, UpgradeWorkflowXML loads mpCustomTransformIds itself.
            If mpCustomTransformIds Is Nothing Then
                mpCustomTransformIds = GetTransformItems()
            End If
            If Not mpCustomTransformIds Is Nothing AndAlso mpCustomTransformIds.RawParameters.Count > 0 Then
                sXPath = "//arcmapcmditem["
                For Each sValue In mpCustomTransformIds.RawParameters.Keys
                    sXPath &= "starts-with(normalize-space(.),'" & sValue & "') or "
                Next
                ' Same trimming as in the DOM overload: 4 characters remove the last " or "
                ' before "]" is added.
                sXPath = sXPath.Substring(0, sXPath.Length - 4) & "]"
                nodeIter = nav.Select(sXPath)
                If Not nodeIter Is Nothing And nodeIter.Count > 0 Then
                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
        Finally
            If docSource IsNot Nothing Then
                docSource = Nothing
            End If
        End Try
        Return False
    End Function

    ' this function should be called when the file is opened for the first time.
    Public Function ReadFirstNode(ByVal sFileName As String) As String
        Return ReadFirstNodeUsingTextReader(sFileName, True)
    End Function

    Public Function ReadFirstNodeXML(ByVal sWorkflowXML As String) As String
        Return ReadFirstNodeUsingTextReader(sWorkflowXML, False)
    End Function

    ''' <summary>
    ''' Returns the text of the first non-blank name element in document order. A description
    ''' element is used only if it comes before any name element, because a name element, even a
    ''' blank one, turns off the description fallback. If nothing is found or reading fails, it
    ''' falls back to "Workflow".
    ''' </summary>
    Private Function ReadFirstNodeUsingTextReader(ByVal sContent As String, ByVal bIsFile As Boolean) As String
        Dim xTR As Xml.XmlTextReader = Nothing
        Try
            Dim bUseDescription As Boolean
            Dim sNode As String, sName As String
            If bIsFile Then
                xTR = New Xml.XmlTextReader(sContent)
            Else
                Dim s As New IO.StringReader(sContent)
                xTR = New Xml.XmlTextReader(s)
            End If
            ' External resources are not resolved while scanning for the name.
            xTR.XmlResolver = Nothing
            bUseDescription = True
            Do While xTR.Read
                sNode = xTR.Name 'likely to be opentag or closetag
                Select Case sNode
                    Case "name"
                        bUseDescription = False
                        sName = xTR.ReadElementContentAsString()
                        If sName.Trim.Length > 0 Then
                            Return sName
                        End If
                    Case "description"
                        If bUseDescription = True Then
                            sName = xTR.ReadElementContentAsString()
                            If sName.Trim.Length > 0 Then
                                Return sName
                            End If
                        End If
                End Select
            Loop
        Catch ex As Exception
        Finally
            If xTR IsNot Nothing Then
                xTR.Close()
                xTR = Nothing
            End If
        End Try
        Return "Workflow"
    End Function

    ''' <summary>
    ''' Merges the translation ids in a fixed order: the install's TAM_Translation.xml, then
    ''' every *.xml in the shared Transform folder, then the WMX translation file. A failure in
    ''' one file of the shared folder skips only that file. A failure reading the install file
    ''' or the WMX file propagates to the caller.
    ''' </summary>
    Private Function GetTransformItems() As Esri.Apf.Common.Config.ConfigParameters
        Dim pConfig As Esri.Apf.Common.Config.ConfigParameters = Nothing
        Dim sPath As String = ""
        ' get the TAM install path
        Dim pReg As New TAMRegistryHelper
        sPath = pReg.GetInstallPath()
        pReg = Nothing
        If sPath.Length > 0 Then sPath = FileName.EnsureHasTrailingSeparator(sPath) & "Data\Resources\Xml"
        sPath = FileName.EnsureHasTrailingSeparator(sPath) & "TAM_Translation.xml"
        If IO.File.Exists(sPath) Then
            pConfig = Esri.Apf.Common.Config.ConfigParameters.ReadFromXMLFile("translate", sPath)
        Else
            ' An empty set keeps pConfig usable for the Add calls below when the install file
            ' is absent.
            pConfig = New Esri.Apf.Common.Config.ConfigParameters("translate")
        End If

        ' now check for any other custom transform files.
        sPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        sPath = FileName.EnsureHasTrailingSeparator(sPath) & "ESRI\Production10.1\Transform"
        If IO.Directory.Exists(sPath) Then
            Dim sFilesList As String()
            sFilesList = IO.Directory.GetFiles(sPath, "*.xml")
            Dim sFile As String
            Dim pFileConfig As Esri.Apf.Common.Config.ConfigParameters
            For Each sFile In sFilesList
                Try
                    pFileConfig = Esri.Apf.Common.Config.ConfigParameters.ReadFromXMLFile("translate", sFile)
                    If Not pFileConfig Is Nothing Then
                        pConfig.Add(pFileConfig.RawParameters)
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        ' now check for transform files for the other products.
        sPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        sPath = FileName.EnsureHasTrailingSeparator(sPath) & "ESRI\WMX10.1\Transform\TAM_WMXTranslation.xml"
        If IO.File.Exists(sPath) Then
            Dim pWMXConfig As Esri.Apf.Common.Config.ConfigParameters
            pWMXConfig = Esri.Apf.Common.Config.ConfigParameters.ReadFromXMLFile("translate", sPath)
            pConfig.Add(pWMXConfig.RawParameters)
        End If

        Return pConfig
    End Function

    ''' <summary>
    ''' A bare file name is resolved against the folder of the calling assembly, and a name with
    ''' a path is used as given. An empty return means the user cancelled, and callers treat it
    ''' as "no transform".
    ''' </summary>
    Private Function CheckTransformPath(ByVal sTransformFileName As String) As String

        ' make sure the path is there for either the default, or the added transform file
        Dim sPath As String = Reflection.Assembly.GetCallingAssembly.Location
        sPath = FileName.GetPathFromFile(sPath, True)
        Dim sTransformFile As String
        If FileName.HasPath(sTransformFileName) = False Then
            sTransformFile = sPath & sTransformFileName
        Else
            sTransformFile = sTransformFileName
        End If
        Log("LoadTransform: default transform location: " & sTransformFile)
        If IO.File.Exists(sTransformFile) = False Then
            Dim res As Microsoft.VisualBasic.MsgBoxResult
            res = MsgBox(String.Format(My.Resources.sTransformFileLoadError, sTransformFileName), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, My.Resources.sTransformFileCaption)
            If res <> MsgBoxResult.Ok Then Return ""
            Dim pDialog As New CommonDlgSupport()
            pDialog.InitialFolder = TAConfig.Instance.InstallDataPath
            Dim pParent As System.Windows.Forms.IWin32Window = Nothing
            ' The parent form of mta is used as the owner of the file dialog.
            If Not mta Is Nothing Then pParent = mta.ParentForm
            sTransformFile = CommonDlgSupport.OpenFile(pParent, My.Resources.sTransformFileCaption2, "XSLT files (*.xslt)|*.xslt|XSL files (*.xsl)|*.xsl|All files (*.*)|*.*")
            If sTransformFile Is Nothing Then sTransformFile = ""
        End If
        Return sTransformFile
    End Function

    Public Function ReadWorkflowFile(ByVal sFileName As String) As String
        Dim sFirstNode As String
        sFirstNode = ReadFirstNode(sFileName)
        Return ReadWorkflowFile(sFileName, sFirstNode)
    End Function

    ''' <summary>
    ''' Returns an empty string when the user declines the upgrade, no transform is available or
    ''' the transform fails. The failure is only logged here.
    ''' </summary>
    Public Function ReadWorkflowFile(ByVal sFileName As String, ByVal sRoot As String) As String
        Dim sReturn As String = ""
        ' This check runs before UpgradeWorkflowFile on purpose, because it fills
        ' mpCustomTransformIds, which the upgrade reads.
        If IsOldFormatWorkflowFile(sFileName) Then
            Try
                sReturn = UpgradeWorkflowFile(sFileName, sRoot)
            Catch ex As Exception
                LogException("Exception transforming '" & sFileName & "'", ex)
            End Try
        Else
            ' just read it normally.
            sReturn = TextFileIO.GetFileAsString(sFileName)
        End If
        Return sReturn
    End Function

    Private Function ReadWorkflowXML(ByVal sWorkflowXML As String, ByVal sRoot As String) As String
        Dim sReturn As String = ""
        If IsOldFormatWorkflowXML(sWorkflowXML) Then
            Try
                sReturn = UpgradeWorkflowXML(sWorkflowXML, sRoot)
            Catch ex As Exception
                LogException("Exception transforming xml content", ex)
            End Try
        Else
            ' just read it normally.
            sReturn = sWorkflowXML
        End If
        Return sReturn
    End Function

    Public Function LoadWorkflowFile(ByVal sFileName As String, ByVal bAppend As Boolean) As Boolean

        Dim sFirstNode As String = ReadFirstNode(sFileName)
        Dim sWorkflowXML As String = ReadWorkflowFile(sFileName, sFirstNode)

        ' An empty result means nothing is loaded (False) and LastSaved is left unchanged.
        If sWorkflowXML.Length = 0 Then Return False

        LoadWorkflowXML(Nothing, Nothing, sWorkflowXML, bAppend)

        Dim sDate As String = ""
        Dim sTime As String = ""
        TextFileIO.GetFileInfo(sFileName, sDate, sTime)
        ' mta is dereferenced without a check, so this method needs the constructor that takes
        ' a TaskAssistant.
        mta.WorkflowItem.LastSaved = sDate
        Return True
    End Function

    Friend Sub LoadWorkflowXML(ByVal sWorkflowXML As String, ByVal bAppend As Boolean)

        Dim sFirstNode As String = ReadFirstNodeXML(sWorkflowXML)
        Dim sContent As String = ReadWorkflowXML(sWorkflowXML, sFirstNode)

        If sContent.Length = 0 Then Exit Sub

        LoadWorkflowXML(Nothing, Nothing, sContent, bAppend)
    End Sub

    ''' <summary>
    ''' No old-format check or upgrade happens here. Content that has neither /root/root_task
    ''' nor /root/task_step makes LoadWorkflow throw an ApplicationException.
    ''' </summary>
    Public Sub LoadWorkflowXML(ByVal tNode As TreeNode, ByVal tNodeSibling As TreeNode, ByVal sWorkflowXML As String, ByVal bAppend As Boolean)
        Dim domWorkflow As Xml.XmlDocument = LoadDom(sWorkflowXML, False)
        LoadWorkflow(tNode, tNodeSibling, domWorkflow, bAppend)
    End Sub

    Private Function LoadDom(ByVal sContent As String, ByVal bIsFileName As Boolean) As Xml.XmlDocument

        Dim docWorkflow As New Xml.XmlDocument
        docWorkflow.XmlResolver = Nothing

        Try
            If bIsFileName Then
                docWorkflow.Load(sContent)
            Else
                docWorkflow.LoadXml(sContent)
            End If
        Catch ex As Xml.XmlException
            ' Parse errors are wrapped with the line and position for display. Any other
            ' exception is rethrown unchanged.
            Dim sDesc As String = My.Resources.sWorkflowParseError & vbCrLf & _
                String.Format(My.Resources.sWorkflowParseError2, ex.LineNumber.ToString, ex.LinePosition.ToString, ex.Message) & _
                vbCrLf & ex.StackTrace
            LogException("LoadDom: LoadWorkflow XML Exception:: " & sDesc, ex)
            Throw New ApplicationException(sDesc, ex)
        Catch ex As Exception
            LogException("LoadDom: LoadWorkflow Unknown Exception: ", ex)
            Throw
        End Try

        Return docWorkflow
    End Function

    ''' <summary>
    ''' Validation runs before the mta check, so invalid content throws even when there is no
    ''' tree to fill. The absolute paths require the document element to be named root.
    ''' </summary>
    Private Sub LoadWorkflow(ByVal tNodeStart As TreeNode, ByVal tNodeSibling As TreeNode, ByVal domWorkflow As Xml.XmlDocument, ByVal bAppend As Boolean)
        ' give it a good check first
        Dim rootNodes As Xml.XmlNodeList = domWorkflow.DocumentElement.SelectNodes("/root/root_task")
        If rootNodes.Count = 0 Then
            ' maybe this is a bogus workflow node, so let's check for task_steps probably not in root
            Log("Potentially bogus workflow...Checking for any task steps...")
            If domWorkflow.DocumentElement.SelectNodes("/root/task_step").Count = 0 Then
                ' need to handle the version x.x XML format properly
                If FormatIsOld(domWorkflow) Then
                    Throw New ApplicationException(My.Resources.sWorkflowOldFormat)
                Else
                    Throw New ApplicationException(String.Format(My.Resources.sWorkflowInvalidFormat, "<root_task>", "<task_step>"))
                End If
            End If
        End If
        Log("Workflow string checks ok")

        If mta Is Nothing Then Exit Sub

        ' first, clear out all previous workflow contents if appending is turned off.
        If bAppend = False Then
            mta.ClearAllSteps()
            ' The old start node was cleared with the other steps, so the load restarts from
            ' the top level.
            tNodeStart = Nothing
        End If

        ' populate the workflow item, unless steps are pasted under a node of the current workflow
        If tNodeStart Is Nothing Then mta.WorkflowItem.PopulateFromWorkflowXmlNode(domWorkflow.DocumentElement)

        If rootNodes.Count > 0 Then
            ' In the root_task layout, tNodeSibling is ignored and every root_task is appended
            ' under tNodeStart.
            LoadWorkflowFromRoot(rootNodes, tNodeStart)
        Else
            Dim xNodeList As Xml.XmlNodeList
            xNodeList = domWorkflow.DocumentElement.SelectNodes("/root/task_step")

            ' to load from here, we want to create a root step item and add all steps to it
            If tNodeStart Is Nothing Then
                ' A bare list of task_step elements gets a synthetic "Workflow" parent so the
                ' steps have a common root.
                Dim si As New StepInfo("Workflow")
                tNodeStart = mta.AddStep(si, Nothing)
            End If
            Dim nodeSteps As Xml.XmlNode
            For Each nodeSteps In xNodeList
                LoadWorkflowSteps(nodeSteps, tNodeStart, tNodeSibling)
                ' The next step goes after the one just inserted, keeping document order.
                If tNodeSibling IsNot Nothing Then tNodeSibling = tNodeSibling.NextNode
            Next
        End If
    End Sub

    Private Sub LoadWorkflowFromRoot(ByVal xmlNodes As Xml.XmlNodeList, ByVal ptParentNode As TreeNode)
        Dim si As StepInfo
        Dim ptNode As TreeNode
        Dim node As Xml.XmlNode, nodeSub As Xml.XmlNode
        Dim nodeList As Xml.XmlNodeList

        ' walk through the nodes in the DOM parse tree and insert them into the tree.
        For Each node In xmlNodes
            si = New StepInfo(node)
            ptNode = mta.AddStep(si, ptParentNode)

            'now add all the children.
            nodeList = node.SelectNodes("task_step")
            For Each nodeSub In nodeList
                LoadWorkflowSteps(nodeSub, ptNode, Nothing)
            Next
        Next
    End Sub

    Private Sub LoadWorkflowSteps(ByVal pNodeStep As Xml.XmlNode, ByVal pParentNode As TreeNode, ByVal pSiblingNode As TreeNode)
        Dim si As StepInfo = New StepInfo(pNodeStep)
        Dim ptNode As TreeNode
        If pSiblingNode Is Nothing Then
            ptNode = mta.AddStep(si, pParentNode)
        Else
            ' Inserts directly after the sibling. Only the first level honours a sibling, and
            ' children are always appended in document order.
            ptNode = mta.AddStep(si, pParentNode, pSiblingNode.Index + 1)
        End If
        Dim nodeSub As Xml.XmlNode
        Dim nodeList As Xml.XmlNodeList = pNodeStep.SelectNodes("task_step")
        For Each nodeSub In nodeList
            LoadWorkflowSteps(nodeSub, ptNode, Nothing)
        Next
    End Sub

    Private Function UpgradeWorkflowFile(ByVal sFileName As String, ByVal sFirstNode As String) As String

        Return UpgradeWorkflowXML(TextFileIO.GetFileAsString(sFileName), sFirstNode)

    End Function

    Private Function UpgradeWorkflowXML(ByVal sContent As String, ByVal sFirstNode As String) As String

        ' The transform is built once and reused for later upgrades, so transform files
        ' changed afterwards are not picked up. If BuildXSLT returns Nothing, the field stays
        ' Nothing, ConvertWorkflowXML returns an empty string, and the build is retried on the
        ' next call.
        If mpUpgradeTransform Is Nothing Then
            If mpCustomTransformIds Is Nothing Then mpCustomTransformIds = GetTransformItems()
            If mpCustomTransformIds IsNot Nothing AndAlso mpCustomTransformIds.RawParameters.Count > 0 Then
                Dim sTransformFile As String = CheckTransformPath(msUpgradeTransformFileName)
                If sTransformFile.Length = 0 Then Return ""

                Dim pDynamicXSLT As New DynamicXSLT(sTransformFile)

                Dim pXSLTDocument As Xml.XmlDocument = pDynamicXSLT.BuildXSLT(mpCustomTransformIds.RawParameters)
                If pXSLTDocument IsNot Nothing Then
                    mpUpgradeTransform = New TransformUtil(pXSLTDocument, True)
                End If
            Else
                mpUpgradeTransform = LoadTransform(msUpgradeTransformFileName, True)
            End If

        End If

        Dim bShowConvertUINotification As Boolean = False
        ' In view-only mode the upgrade is applied without the confirm prompt and without the
        ' offer to save.
        If mta IsNot Nothing Then bShowConvertUINotification = (mta.Mode = TaskAssistant.enumTAMode.modeViewOnly)

        Return ConvertWorkflowXML(sContent, sFirstNode, mpUpgradeTransform, Not bShowConvertUINotification)

    End Function

    Private Function LoadTransform(ByVal sTransformFileName As String, ByVal bOutputXML As Boolean) As TransformUtil

        Dim sTransformPath As String = CheckTransformPath(sTransformFileName)
        If sTransformPath.Length = 0 Then Return Nothing

        Dim pTransform As TransformUtil = Nothing
        Try
            pTransform = New TransformUtil(sTransformPath, bOutputXML)
        Catch ex As Exception
            LogException("LoadTransform:", ex)
            pTransform = Nothing
            MsgBox(My.Resources.sWorkflowConvertError, MsgBoxStyle.Exclamation, My.Resources.sWorkflowConvertErrorCaption)
        End Try
        Return pTransform
    End Function

    ''' <summary>
    ''' Uses the transform named by the caller with bOutputXML False and no prompts. Any failure
    ''' yields an empty string, though LoadTransform may still show its own error box.
    ''' </summary>
    Public Function ConvertWorkflowXML(ByVal sContent As String, ByVal sTransform As String) As String
        Dim sNew As String = ""
        Try
            Dim pTransform As TransformUtil = LoadTransform(sTransform, False)
            sNew = ConvertWorkflowXML(sContent, "", pTransform, False)
        Catch
        End Try
        Return sNew
    End Function

    Private Function ConvertWorkflowXML(ByVal sContent As String, ByVal sFirstNode As String, ByVal pTransform As TransformUtil, ByVal bShowMsg As Boolean) As String

        If pTransform Is Nothing Then Return ""

        Dim sNewContent As String = String.Empty
        Dim res As MsgBoxResult
        Try
            ' Without prompts, or with AutoTranslateWorkflows on, the transform runs without
            ' asking. Any answer other than Yes returns an empty string.
            If bShowMsg = False Then
                res = MsgBoxResult.Yes
            Else
                If TAConfig.Instance.AutoTranslateWorkflows Then
                    ' don't show confirmation message as we are setting the flag no not to show
                    res = MsgBoxResult.Yes
                Else
                    res = MsgBox(String.Format(My.Resources.sWorkflowConvertMsg, sFirstNode) & vbNewLine & vbNewLine & My.Resources.sWorkflowConvertMsg2, _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Resources.sWorkflowConvertCaption)
                End If
            End If
            If res <> MsgBoxResult.Yes Then Return ""

            ' update to handle the xml format properly
            sNewContent = pTransform.TransformXML(sContent)

            ' Saving is offered only when the confirmation was actually shown, so a converted
            ' copy is never written without the user choosing a file.
            If bShowMsg AndAlso TAConfig.Instance.AutoTranslateWorkflows = False Then
                ' Ask the user to save it.
                res = MsgBox(String.Format(My.Resources.sWorkflowConvertSave, sFirstNode), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.sWorkflowConvertSaveCaption)
                If res = MsgBoxResult.Yes Then
                    ' get file to save
                    Dim dialog As New CommonDlgSupport
                    Dim pParent As System.Windows.Forms.IWin32Window = Nothing
                    If Not mta Is Nothing Then pParent = mta.ParentForm
                    Dim sFile As String = CommonDlgSupport.SaveFileAs(pParent, My.Resources.sWorkflowSaveAs, CommonDlgSupport.XMLFILEFILTER)
                    If sFile.Length > 0 Then
                        ' Save it to the file
                        TextFileIO.PutFileAsString(sFile, sNewContent)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The error box is shown and then the exception is rethrown. ReadWorkflowFile and
            ' ReadWorkflowXML log it and return an empty string.
            sNewContent = ""
            MsgBox(My.Resources.sWorkflowConvertError2, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, My.Resources.sWorkflowConvertErrorCaption2)
            Throw
        End Try
        Return sNewContent
    End Function

    Private Sub Log(ByVal sMsg As String)
        NewLogger.DefaultLogger.Log(sMsg)
    End Sub

    Private Sub LogException(ByVal sMsg As String, ByVal ex As Exception)
        NewLogger.DefaultLogger.LogException(sMsg, ex)
    End Sub
End Class
