<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: a Form hosting a real TaskAssistant as a map application does, and an answerer for
''' the modal dialogs (MsgBox, the library's dialogs) that the code under test opens.
''' </summary>
Friend Class TestHost
    Inherits Form
    Implements ITaskAssistantControlHost

    Public ReadOnly TA As New TaskAssistant()
    Public EditTemplates As Boolean
    Public ClassicSnapping As Boolean

    Public Sub New(ByVal eMode As TaskAssistant.enumTAMode)
        Me.Size = New Drawing.Size(400, 600)
        TA.Dock = DockStyle.Fill
        Me.Controls.Add(TA)
        TA.Host = Me
        Me.Show()
        TA.Mode = eMode
        Application.DoEvents()
    End Sub

    Public Function UsingEditTemplates() As Boolean Implements ITaskAssistantControlHost.UsingEditTemplates
        Return EditTemplates
    End Function

    Public Function UsingClassicSnapping() As Boolean Implements ITaskAssistantControlHost.UsingClassicSnapping
        Return ClassicSnapping
    End Function

    ''' <summary>
    ''' The names of the tree's nodes, depth first, each indented by two spaces per level.
    ''' </summary>
    Public Function TreeText() As String
        Dim sb As New System.Text.StringBuilder()
        For Each node As TreeNode In TA.TreeView.Nodes
            AppendNode(sb, node, 0)
        Next
        Return sb.ToString()
    End Function

    Private Shared Sub AppendNode(ByVal sb As System.Text.StringBuilder, ByVal node As TreeNode, ByVal iLevel As Integer)
        sb.Append(New String(" "c, iLevel * 2)).Append(node.Text).Append(vbLf)
        For Each child As TreeNode In node.Nodes
            AppendNode(sb, child, iLevel + 1)
        Next
    End Sub

    ''' <summary>
    ''' The tree of TwoRoots.xml, fully expanded, as TreeText gives it.
    ''' </summary>
    Public Const TwoRootsTree As String =
        "Edit parcels" & vbLf & "  Prepare map" & vbLf & "    Zoom to area of interest" & vbLf & "    Check layer visibility" & vbLf &
        "  Edit boundaries" & vbLf & "Quality control" & vbLf & "  Buffer edited parcels" & vbLf

    ''' <summary>
    ''' A host in design mode with TwoRoots.xml open and its tree expanded.
    ''' </summary>
    Public Shared Function OpenTwoRoots() As TestHost
        Dim host As New TestHost(TaskAssistant.enumTAMode.modeDesign)
        host.TA.OpenWorkflow(DataFile("TwoRoots.xml"))
        host.TA.TreeView.ExpandAll()
        Return host
    End Function

    ''' <summary>
    ''' The first node, depth first, whose text is sText; Nothing if there is none.
    ''' </summary>
    Public Function NodeOf(ByVal sText As String) As TreeNode
        Return FindNode(TA.TreeView.Nodes, sText)
    End Function

    Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal sText As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text = sText Then Return node
            Dim found As TreeNode = FindNode(node.Nodes, sText)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Function StepOf(ByVal sText As String) As StepInfo
        Return CType(NodeOf(sText).Tag, StepInfo)
    End Function

    ''' <summary>
    ''' The control's validation list (its private frmValidationItems).
    ''' </summary>
    Public Function ValidationList() As frmValidate
        Return GetType(TaskAssistant).GetProperty("frmValidationItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(TA)
    End Function

    ''' <summary>
    ''' Calls a control's protected OnXxx method (or WndProc), as Mono's message loop does for a
    ''' real event, and lets the events it queued run.
    ''' </summary>
    Public Shared Sub Raise(ByVal target As Object, ByVal sMethod As String, ByVal args As Object)
        target.GetType().GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(target, New Object() {args})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A right mouse press on the node (Nothing: on empty space); the context menu items act on it.
    ''' </summary>
    Public Sub RightClick(ByVal sText As String)
        Dim pt As New Drawing.Point(2, TA.TreeView.Height - 4)
        If sText IsNot Nothing Then pt = NodeOf(sText).Bounds.Location + New Drawing.Size(2, 2)
        Raise(TA.tvwsteps, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, pt.X, pt.Y, 0))
    End Sub

    ''' <summary>
    ''' A click on an enabled toolbar button, which reaches the toolbar's ItemClicked as a mouse
    ''' click does (under Mono PerformClick doesn't).
    ''' </summary>
    Public Sub ToolbarClick(ByVal item As ToolStripItem)
        Assert.True(item.Enabled, item.Name)
        Raise(TA.tbarTaskAssistant, "OnItemClicked", New ToolStripItemClickedEventArgs(item))
    End Sub

    ''' <summary>
    ''' Lets events run until the condition holds, for 3 s at most.
    ''' </summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim tEnd As DateTime = DateTime.Now.AddSeconds(3)
        While Not condition() AndAlso DateTime.Now < tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Shared Function DataFile(ByVal sName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", sName)
    End Function

    ''' <summary>
    ''' A new file name in the temporary folder, holding a copy of a data file when one is named.
    ''' </summary>
    Public Shared Function TempFile(ByVal sCopyOf As String) As String
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        If sCopyOf IsNot Nothing Then File.Copy(DataFile(sCopyOf), sFile)
        Return sFile
    End Function

    ''' <summary>
    ''' A file the example host ships with (SampleMap.xml, SampleWorkflow.xml), copied beside the tests.
    ''' </summary>
    Public Shared Function ExampleFile(ByVal sName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sName)
    End Function

End Class

''' <summary>
''' While alive, answers every modal dialog that opens: Answer gets the dialog and returns the
''' DialogResult to close it with (Nothing leaves it open, for example after clicking its own
''' buttons). Each dialog's caption and text are kept in Seen.
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    Private WithEvents mTimer As New Timer()
    Private ReadOnly mAnswer As Func(Of Form, DialogResult?)
    Private ReadOnly mHandled As New List(Of Form)
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal answer As Func(Of Form, DialogResult?))
        mAnswer = answer
        mTimer.Interval = 50
        mTimer.Start()
    End Sub

    ''' <summary>
    ''' Answers every dialog with the same result.
    ''' </summary>
    Public Sub New(ByVal result As DialogResult)
        Me.New(Function(f) result)
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso Not mHandled.Contains(f) Then
                mHandled.Add(f)
                Seen.Add(f.Text & ": " & DialogText(f))
                Dim result As DialogResult? = mAnswer(f)
                If result.HasValue Then f.DialogResult = result.Value
            End If
        Next
    End Sub

    ''' <summary>
    ''' The message of a MsgBox (Mono keeps it in a private field), else the texts of the labels.
    ''' </summary>
    Private Shared Function DialogText(ByVal f As Form) As String
        Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fld IsNot Nothing Then Return CStr(fld.GetValue(f))
        Return String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub

End Class
