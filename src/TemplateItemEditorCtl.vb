''' <summary>
''' A picker of a feature template: the data frame's layers, each with its templates below it.
''' A selected template is the pick; a selected layer is not.
''' </summary>
Public Class TemplateItemEditorCtl
    Inherits UserControl

    Friend WithEvents tvwTemplates As TreeView
    ' The template of the node last selected, Nothing while a layer is (kept apart from the tree's
    ' selection, which Mono resets when the dialog holding the picker closes).
    Private mSelectedTemplate As StepTemplateInfo = Nothing

    ''' <summary>
    ''' An empty picker; PopulateLayerListWithLayers fills it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.tvwTemplates = New TreeView
        Me.tvwTemplates.Dock = DockStyle.Fill
        Me.tvwTemplates.HideSelection = False
        Me.Controls.Add(Me.tvwTemplates)
    End Sub

    ''' <summary>
    ''' Whether the control sits in a step's designer rather than in a fix dialog.
    ''' </summary>
    Public Property HostedInDesigner As Boolean

    ''' <summary>
    ''' Lists the layers (LayerItemConfig), each with those of the templates (StepTemplateInfo) in
    ''' lstComposites that belong to it, and selects the layer named sSelected ("" for none).
    ''' </summary>
    Public Sub PopulateLayerListWithLayers(ByVal lstLayers As IList, ByVal lstComposites As IList, ByVal sSelected As String)
        Me.tvwTemplates.BeginUpdate()
        Me.tvwTemplates.Nodes.Clear()
        Me.mSelectedTemplate = Nothing
        For Each pLayer As LayerItemConfig In lstLayers
            Dim nLayer As TreeNode = Me.tvwTemplates.Nodes.Add(pLayer.LayerName)
            For Each pTemplate As StepTemplateInfo In lstComposites
                If String.Compare(pTemplate.LayerName, pLayer.LayerName, True) = 0 Then
                    nLayer.Nodes.Add(pTemplate.TemplateName).Tag = pTemplate
                End If
            Next
            If sSelected <> "" AndAlso String.Compare(pLayer.LayerName, sSelected, True) = 0 Then
                Me.tvwTemplates.SelectedNode = nLayer
            End If
        Next
        Me.tvwTemplates.ExpandAll()
        Me.tvwTemplates.EndUpdate()
    End Sub

    ''' <summary>
    ''' Selects pTemplate's template when it is listed, else its layer when that is listed.
    ''' Nothing (a workflow without templates) selects nothing.
    ''' </summary>
    Public Sub SetCurrentTemplate(ByVal pTemplate As StepTemplateInfo)
        If pTemplate Is Nothing Then Exit Sub
        For Each nLayer As TreeNode In Me.tvwTemplates.Nodes
            If String.Compare(nLayer.Text, pTemplate.LayerName, True) = 0 Then
                Me.tvwTemplates.SelectedNode = nLayer
                For Each nTemplate As TreeNode In nLayer.Nodes
                    If String.Compare(nTemplate.Text, pTemplate.TemplateName, True) = 0 Then
                        Me.tvwTemplates.SelectedNode = nTemplate
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new StepTemplateInfo of the selected template, or Nothing when no template is selected.
    ''' </summary>
    Public Function GetSelectedTemplate() As StepTemplateInfo
        If Not Me.SelectionMade Then Return Nothing
        Dim pTemplate As New StepTemplateInfo
        pTemplate.LayerName = Me.mSelectedTemplate.LayerName
        pTemplate.TemplateName = Me.mSelectedTemplate.TemplateName
        Return pTemplate
    End Function

    ''' <summary>
    ''' True while a template (not a layer) is selected.
    ''' </summary>
    Public ReadOnly Property SelectionMade As Boolean
        Get
            Return Me.mSelectedTemplate IsNot Nothing
        End Get
    End Property

    Private Sub tvwTemplates_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwTemplates.AfterSelect
        Me.mSelectedTemplate = e.Node.Tag
    End Sub

End Class
