' Tests map-document associations, the user profile built from them and auto-load by driving the
' Task Assistant's forms through TestHost and a DialogAnswerer callback that sees each form shown.
' The constructor points XDG_CONFIG_HOME at a fresh temporary folder and records the shared
' AutoLoadWorkflows setting, and Dispose puts both back and deletes the folder, so every test
' starts with no profile. Helpers write and read the profile XML and reach into private fields of
' Mono's file dialog to pick a file. Callbacks post their clicks with Later, so forms opened by
' those clicks come back through the same callback. Most tests check the saved profile only after
' the host has been disposed.
Imports System.Collections.Specialized
Imports System.Reflection
Imports Esri.Apf.Common.Config
Imports Esri.Apf.Apps.TaskAssistantSDK.Common

''' <summary>
''' Map-document associations, the user profile and auto-load. Each test gets its own current-user
''' data folder: under Mono the user's application data follows XDG_CONFIG_HOME.
''' </summary>
Public Class AssociationTests
    Implements IDisposable

    ''' <summary>
    ''' Nothing when the variable was unset; passing Nothing back to SetEnvironmentVariable in
    ''' Dispose removes the variable again.
    ''' </summary>
    Private ReadOnly msOldConfigHome As String
    Private ReadOnly msHome As String
    ''' <summary>
    ''' TAConfig.Instance is shared by every test, so the value a test changes must be put back in
    ''' Dispose.
    ''' </summary>
    Private ReadOnly mbOldAutoLoad As Boolean
    ''' <summary>
    ''' The two workflow files load as trees whose roots read "Parcels" and "Roads", as the Roots
    ''' assertions show.
    ''' </summary>
    Private ReadOnly msParcels As String = TestHost.DataFile("AssocParcels.xml")
    Private ReadOnly msRoads As String = TestHost.DataFile("AssocRoads.xml")

    Public Sub New()
        msOldConfigHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        ' The "N" format gives 32 hex digits without hyphens, so each test gets a folder name no
        ' other run uses.
        msHome = Path.Combine(Path.GetTempPath(), "assoc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(msHome)
        ' Set before the test body runs so that the current-user data paths the test reads resolve
        ' inside msHome.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", msHome)
        mbOldAutoLoad = TAConfig.Instance.AutoLoadWorkflows
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", msOldConfigHome)
        TAConfig.Instance.AutoLoadWorkflows = mbOldAutoLoad
        ' Deleted recursively, which also removes the profile, the versioned profile folders and
        ' any exported file a test wrote there.
        Directory.Delete(msHome, True)
    End Sub

#Region "helpers"

    Private Shared Function ProfileFile(ByVal sFolder As String) As String
        Return Path.Combine(sFolder, "TaskAssistantUserProfile.xml")
    End Function

    ''' <summary>
    ''' sPairs alternates name and value and must have an even length, since i + 1 is read for each
    ''' name; ("City.mxd", "a,b") writes one parameter City.mxd = "a,b".
    ''' </summary>
    Private Shared Sub WriteProfile(ByVal sFolder As String, ByVal ParamArray sPairs() As String)
        Dim pParams As New ConfigParameters("UserProfile")
        For i As Integer = 0 To sPairs.Length - 1 Step 2
            pParams.WriteString(sPairs(i)) = sPairs(i + 1)
        Next
        ' The versioned folders used by the upgrade test do not exist yet, so the folder is
        ' created before the file is written.
        Directory.CreateDirectory(sFolder)
        File.WriteAllText(ProfileFile(sFolder), pParams.WriteToXML(True))
    End Sub

    Private Shared Function ReadProfile() As ConfigParameters
        ' Read from disk on every call, so it shows what the application saved rather than any
        ' object the test holds.
        Return ConfigParameters.ReadFromXMLFile("UserProfile", ProfileFile(TAMCommon.CurrentUserDataPath))
    End Function

    Private Shared Function Roots(ByVal host As TestHost) As String
        ' Top-level node texts joined by commas, in tree order; an empty tree gives "".
        Return String.Join(",", host.TA.TreeView.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
    End Function

    ''' <summary>
    ''' The file dialog behind a Mono dialog form, or Nothing for any other form.
    ''' </summary>
    Private Shared Function FileDialogOf(ByVal f As Form) As FileDialog
        ' Mono's dialog forms keep their FileDialog in a private "owner" field; forms without that
        ' field, or whose owner is not a FileDialog, give Nothing.
        Dim fld As FieldInfo = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld Is Nothing Then Return Nothing
        Return TryCast(fld.GetValue(f), FileDialog)
    End Function

    ''' <summary>
    ''' Types sFile into a Mono file dialog and presses its Open/Save button, as a user does.
    ''' </summary>
    Private Shared Sub ChooseFile(ByVal dlg As FileDialog, ByVal sFile As String)
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' Uses Mono's private field names; if a name is absent, GetField returns Nothing and the
        ' cast and call fail with an exception.
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = sFile
        DirectCast(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the user's clicks on f from its own message loop once the answerer's tick is over, so
    ''' that the dialogs they open are answered too; leaves f open.
    ''' </summary>
    Private Shared Function Later(ByVal f As Form, ByVal clicks As Action) As DialogResult?
        ' BeginInvoke queues clicks on f's message loop and returns at once, so the answerer's
        ' callback ends before the clicks run.
        f.BeginInvoke(clicks)
        Return Nothing
    End Function

#End Region

    <Fact>
    Public Sub Associate_TwoWorkflowsWithOneMap_CloseWritesBothToTheProfile()
        ' The map as the Browse button fills it in: a full path.
        Dim sMap As String = Path.Combine(msHome, "maps", "City.mxd")
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Using answerer As New DialogAnswerer(Function(f)
                                                     If Not TypeOf f Is frmAssociate Then Return DialogResult.OK
                                                     Dim ctl As ctlAssociate = DirectCast(f, frmAssociate).CtlAssociate1
                                                     Return Later(f, Sub()
                                                                         ctl.edtMXD.Text = sMap
                                                                         ctl.edtWorkflow.Text = msParcels
                                                                         ctl.btnAssociate.PerformClick()
                                                                         ctl.edtWorkflow.Text = msRoads
                                                                         ctl.btnAssociate.PerformClick()
                                                                         ctl.btnClose.PerformClick()
                                                                     End Sub)
                                                 End Function)
                host.TA.mnuAssociateWorkflow.PerformClick()
                ' Only frmAssociate reaches the answerer, so neither Associate click nor Close
                ' opens another form.
                Assert.Equal(1, answerer.Seen.Count)
            End Using
        End Using
        ' Both workflows sit under one key, comma-joined in the order they were associated.
        Assert.Equal(msParcels & "," & msRoads, ReadProfile().ReadString("City.mxd"))
    End Sub

    <Fact>
    Public Sub ExportedAssociations_ImportAgainUnchanged()
        ' The profile holds City.mxd linked to both workflows before the host starts.
        WriteProfile(TAMCommon.CurrentUserDataPath, "City.mxd", msParcels & "," & msRoads)
        Dim sExport As String = Path.Combine(msHome, "exported.xml")
        Dim sListed As New List(Of String)
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Using answerer As New DialogAnswerer(Function(f)
                                                     If TypeOf f Is frmAssociate Then
                                                         Dim ctl As ctlAssociate = DirectCast(f, frmAssociate).CtlAssociate1
                                                         ' Records both list boxes as "maps=workflows", each
                                                         ' list joined by ";".
                                                         Dim listed As Action = Sub() sListed.Add(String.Join(";", ctl.lstMXD.Items.Cast(Of Object)()) & "=" & String.Join(";", ctl.lstWorkflows.Items.Cast(Of Object)()))
                                                         Return Later(f, Sub()
                                                                             ctl.btnExport.PerformClick()
                                                                             ctl.btnRemoveAll.PerformClick()
                                                                             listed()
                                                                             ctl.btnImport.PerformClick()
                                                                             listed()
                                                                             ctl.btnClose.PerformClick()
                                                                         End Sub)
                                                     ElseIf TypeOf f Is frmImportExportAssociations Then
                                                         Dim frm As frmImportExportAssociations = DirectCast(f, frmImportExportAssociations)
                                                         Return Later(f, Sub()
                                                                             frm.btnSelectAll.PerformClick()
                                                                             frm.btnImportExport.PerformClick()
                                                                             ' Export leaves the form open.
                                                                             If frm.SelectedItems Is Nothing Then frm.btnClose.PerformClick()
                                                                         End Sub)
                                                     ElseIf FileDialogOf(f) IsNot Nothing Then
                                                         ' Every file dialog, whether opened for export or
                                                         ' for import, gets the same file, so the import
                                                         ' reads back what the export wrote.
                                                         Return Later(f, Sub() ChooseFile(FileDialogOf(f), sExport))
                                                     End If
                                                     ' Any other form, such as a confirmation, is
                                                     ' answered Yes.
                                                     Return DialogResult.Yes
                                                 End Function)
                host.TA.mnuAssociateWorkflow.PerformClick()
            End Using
        End Using
        Assert.Equal(msParcels & "," & msRoads, ConfigParameters.ReadFromXMLFile("Associations", sExport).ReadString("City.mxd"))
        ' The first snapshot, taken after Remove All, shows both lists empty; the second shows the
        ' imported link, with each workflow entry ending in a space.
        Assert.Equal({"=", "City.mxd=" & msParcels & " ;" & msRoads & " "}, sListed)
        ' The import puts the profile back to what it was before Remove All.
        Assert.Equal(msParcels & "," & msRoads, ReadProfile().ReadString("City.mxd"))
    End Sub

    <Fact>
    Public Sub Remove_DropsTheSelectedWorkflows_OrTheWholeMapWhenNoneIsSelected()
        ' Maps listed in profile order: City (index 0), Docks (1), Harbour (2).
        WriteProfile(TAMCommon.CurrentUserDataPath, "City.mxd", msParcels & "," & msRoads, "Docks.mxd", msParcels, "Harbour.mxd", msRoads)
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Using answerer As New DialogAnswerer(Function(f)
                                                     If Not TypeOf f Is frmAssociate Then Return DialogResult.OK
                                                     Dim ctl As ctlAssociate = DirectCast(f, frmAssociate).CtlAssociate1
                                                     Return Later(f, Sub()
                                                                         ' Parcels goes from City (the map shown) and from Docks.
                                                                         ctl.lstMXD.SelectedIndices.Clear()
                                                                         ctl.lstMXD.SelectedIndices.Add(0)
                                                                         ctl.lstMXD.SelectedIndices.Add(1)
                                                                         ' Workflow 0 of the shown map City is Parcels.
                                                                         ctl.lstWorkflows.SelectedIndices.Add(0)
                                                                         ctl.btnRemove.PerformClick()
                                                                         ' For the assertions below to hold, Docks must leave
                                                                         ' the list once its only workflow is gone, so index
                                                                         ' 1 is now Harbour; with no workflow selected,
                                                                         ' Remove drops that whole map.
                                                                         ctl.lstMXD.SelectedIndices.Clear()
                                                                         ctl.lstMXD.SelectedIndices.Add(1)
                                                                         ctl.btnRemove.PerformClick()
                                                                         ctl.btnClose.PerformClick()
                                                                     End Sub)
                                                 End Function)
                host.TA.mnuAssociateWorkflow.PerformClick()
            End Using
        End Using
        ' City keeps only Roads after the first Remove.
        Assert.Equal(msRoads, ReadProfile().ReadString("City.mxd"))
        Assert.False(ReadProfile().HasParameter("Docks.mxd"))
        Assert.False(ReadProfile().HasParameter("Harbour.mxd"))
    End Sub

    <Fact>
    Public Sub RemoveMxdAssocations_DropsEveryMapLink_AndKeepsTheRest()
        WriteProfile(TAMCommon.CurrentUserDataPath, "City.mxd", msParcels, "Harbour.mxd", msRoads, "OverwriteStyles", "True")
        ' Exercised directly on the profile object, with no host and no forms.
        Dim pProfile As New UserProfileParameters(TAMCommon.CurrentUserDataPath)
        pProfile.RemoveMxdAssocations()
        Assert.False(pProfile.UserParams.HasParameter("City.mxd"))
        Assert.False(pProfile.UserParams.HasParameter("Harbour.mxd"))
        ' Only the map links go; other profile settings such as OverwriteStyles stay.
        Assert.True(pProfile.UserParams.HasParameter("OverwriteStyles"))
    End Sub

    <Fact>
    Public Sub AutoLoadWorkflows_MissingWorkflowFile_IsReportedAndTheRestOpen()
        Dim sMissing As String = Path.Combine(msHome, "Gone.xml")
        ' The missing file sits between the two that exist, so loading must carry on past it.
        WriteProfile(TAMCommon.CurrentUserDataPath, "City.mxd", msParcels & "," & sMissing & "," & msRoads)
        TAConfig.Instance.AutoLoadWorkflows = True
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly), answerer As New DialogAnswerer(DialogResult.OK)
            ' Returns True because at least one workflow opened, though one was missing.
            Assert.True(host.TA.AutoLoadWorkflows("City.mxd", True))
            Assert.Equal("Parcels,Roads", Roots(host))
            Assert.Equal(1, answerer.Seen.Count)
            ' The single message names the missing file's full path.
            Assert.Contains(sMissing, answerer.Seen(0))
        End Using
    End Sub

    <Fact>
    Public Sub AutoLoadWorkflows_SwitchedOffOrNoLink_OpensNothingAndSaysSo()
        WriteProfile(TAMCommon.CurrentUserDataPath, "City.mxd", msParcels)
        Using host As New TestHost(TaskAssistant.enumTAMode.modeExecuteOnly), answerer As New DialogAnswerer(DialogResult.OK)
            ' Switched off after the host is created, so the call itself must read the setting.
            TAConfig.Instance.AutoLoadWorkflows = False
            Assert.False(host.TA.AutoLoadWorkflows("City.mxd", True))
            TAConfig.Instance.AutoLoadWorkflows = True
            ' Auto-load is on, but Harbour.mxd has no link in the profile.
            Assert.False(host.TA.AutoLoadWorkflows("Harbour.mxd", True))
            Assert.Equal("", Roots(host))
            ' Each refusal shows one message naming the map it was asked about.
            Assert.Equal(2, answerer.Seen.Count)
            Assert.Contains("City.mxd", answerer.Seen(0))
            Assert.Contains("Harbour.mxd", answerer.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub UserProfile_MissingHere_IsTakenFromTheNewestEarlierVersionWithoutOverwriteStyles()
        ' The version of the running product, which the migrated profile must carry.
        Dim sVersion As String = New TAMRegistryHelper().GetMajorMinorProductVersion
        WriteProfile(Path.Combine(TAMCommon.CurrentUserTAMPath, "9.3"), "City.mxd", "old")
        WriteProfile(Path.Combine(TAMCommon.CurrentUserTAMPath, "10.0"), "version", "10.0", "OverwriteStyles", "True", "City.mxd", msParcels)
        ' For the test to hold, 99.0 counts as later than the running version and is skipped, and
        ' 10.0 is chosen over 9.3, which needs a numeric comparison since "9.3" sorts after "10.0"
        ' as text.
        WriteProfile(Path.Combine(TAMCommon.CurrentUserTAMPath, "99.0"), "City.mxd", "later")

        ' No profile exists in the current data folder, so building these parameters is what
        ' copies one from an earlier version folder.
        Dim pParams As ConfigParameters = New UserProfileParameters(TAMCommon.CurrentUserDataPath).UserParams
        ' Checks both the object in memory and the file it saved.
        For Each p As ConfigParameters In {pParams, ReadProfile()}
            Assert.Equal(msParcels, p.ReadString("City.mxd"))
            Assert.Equal(sVersion, p.ReadString("version"))
            ' The older profile's OverwriteStyles answer is not carried over, while its map links
            ' and a rewritten version are.
            Assert.False(p.HasParameter("OverwriteStyles"))
        Next
    End Sub

    <Fact>
    Public Sub OverwriteStyles_DoNotShowAgain_IsKeptInTheProfileAndNotAskedAgain()
        Dim pManager As StyleManager = StepConfiguration.Instance.StyleManager
        ' A unique style name, because StyleManager is shared and the style outlives the host.
        Dim sStyle As String = "Assoc " & Guid.NewGuid().ToString("N")
        Dim sFlow As String = Path.Combine(msHome, "Flow.xml")
        ' The workflow copy names the style, and the style file written beside it gives that style
        ' a blue font.
        File.WriteAllText(sFlow, File.ReadAllText(msParcels).Replace("<name>Parcels</name>", "<name>Parcels</name><style>" & sStyle & "</style>"))
        Dim pList As New StepInfoStyleList()
        pList.Add(ReadWriteStepInfoStyle.MakeStyle(sStyle, False, New Drawing.Bitmap(16, 16), Nothing, Nothing))
        pList(0).FontColor = Drawing.Color.Blue
        ReadWriteStepInfoStyle.ExportStylesToFile(pList, Path.Combine(msHome, "Flow." & StyleManager.TaskManagerStyleExt))
        Dim iAsked As Integer = 0
        Try
            For i As Integer = 1 To 2
                ' The user's own style of that name differs from the workflow's each time.
                Dim pOwn As StepInfoStyle = ReadWriteStepInfoStyle.MakeStyle(sStyle, False, New Drawing.Bitmap(16, 16), Nothing, Nothing)
                ' Red differs from the workflow's blue, so each run meets a clashing style of the
                ' same name.
                pOwn.FontColor = Drawing.Color.Red
                pManager.SaveStyle(pOwn)
                Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
                    Using answerer As New DialogAnswerer(Function(f)
                                                             If TypeOf f Is frmOverwriteStyles Then
                                                                 iAsked += 1
                                                                 DirectCast(f, frmOverwriteStyles).chkDoNotShow.Checked = True
                                                             End If
                                                             Return DialogResult.OK
                                                         End Function)
                        host.TA.OpenWorkflow(sFlow)
                        Assert.Equal("Parcels", Roots(host))
                    End Using
                End Using
            Next
            ' Ticking "do not show" on the first run means the second run opens the workflow
            ' without asking.
            Assert.Equal(1, iAsked)
            Assert.True(ReadProfile().HasParameter("OverwriteStyles"))
        Finally
            ' Removes the style from the shared manager so later tests do not find it.
            pManager.RemoveStyle(pManager.FindStyle(sStyle))
            pManager.ResetSessionStyleLists()
        End Try
    End Sub

    <Fact>
    Public Sub ChooseWorkflow_NextTimeStartsInTheFolderLastUsed()
        Dim sStartedIn As String = Nothing
        Using host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
            Using answerer As New DialogAnswerer(Function(f)
                                                     If TypeOf f Is frmAssociate Then
                                                         Dim ctl As ctlAssociate = DirectCast(f, frmAssociate).CtlAssociate1
                                                         Return Later(f, Sub()
                                                                             ctl.btnWorkflow.PerformClick()
                                                                             ctl.btnClose.PerformClick()
                                                                         End Sub)
                                                     End If
                                                     Dim dlg As FileDialog = FileDialogOf(f)
                                                     If dlg Is Nothing Then Return DialogResult.OK
                                                     ' The first file dialog, opened by the first menu
                                                     ' click, picks the Roads workflow; "" marks that it
                                                     ' has been answered.
                                                     If sStartedIn Is Nothing Then
                                                         sStartedIn = ""
                                                         Return Later(f, Sub() ChooseFile(dlg, msRoads))
                                                     End If
                                                     ' The second dialog, from the second menu click,
                                                     ' only records where it starts and is cancelled.
                                                     sStartedIn = dlg.InitialDirectory
                                                     Return DialogResult.Cancel
                                                 End Function)
                host.TA.mnuAssociateWorkflow.PerformClick()
                host.TA.mnuAssociateWorkflow.PerformClick()
            End Using
        End Using
        ' InitialDirectory may end with a separator, so it is trimmed before comparing with the
        ' Roads folder.
        Assert.Equal(Path.GetDirectoryName(msRoads), sStartedIn.TrimEnd(Path.DirectorySeparatorChar))
    End Sub

End Class
