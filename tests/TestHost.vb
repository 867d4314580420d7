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

    Public Shared Function DataFile(ByVal sName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", sName)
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
