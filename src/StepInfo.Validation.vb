Imports System.Text

Partial Public Class StepInfo

#Region "Validation"

    Private mValidationItems As New ValidationItemList

    ''' <summary>
    ''' What the last Validate found, errors and warnings in the order they were found.
    ''' </summary>
    Public ReadOnly Property ValidationItems As ValidationItemList
        Get
            Return Me.mValidationItems
        End Get
    End Property

    ''' <summary>
    ''' Forgets what the last Validate found.
    ''' </summary>
    Public Sub ResetValidationItems()
        Me.mValidationItems.Clear()
    End Sub

    ''' <summary>
    ''' Checks the step against the map that the host has open (StepConfiguration.Instance) and
    ''' fills ValidationItems. Errors: a data frame the map lacks (badDataFrame); else, in the
    ''' step's data frame, a layer it lacks (badLayer), a target layer or subtype it lacks when
    ''' editing without templates (badTargetLayer), a template that is not one of its templates
    ''' when editing with templates (badTemplate). Warnings, for the designer: no description
    ''' (BadDesignDescription), a step below the root without child steps that does nothing
    ''' (BadDesignConfig), a step with child steps that carries commands, tools or map properties
    ''' (BadDesignParentConfig). Read-only steps are not checked. Returns "" when nothing was found,
    ''' else one line per finding.
    ''' </summary>
    Public Function Validate(ByVal bUsingEditTemplates As Boolean, ByVal bUsingClassicSnapping As Boolean) As String
        Me.ResetValidationItems()
        ' A read-only step (a line about unsupported elements) is not part of the workflow.
        If Me.ReadOnly Then Return ""
        Dim pConfig As StepConfiguration = StepConfiguration.Instance

        If Me.DataFrame <> "" AndAlso Not ContainsName(pConfig.GetDataFrameNames, Me.DataFrame) Then
            Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.badDataFrame, _
                String.Format(My.Resources.sValidateBadDataFrame, Me.DataFrame), Me.DataFrame))
        Else
            Dim lstLayers As IList = pConfig.GetLayerItems(Me.DataFrame)
            For Each pLayerInfo As LayerInfo In Me.LayerInfo
                If FindLayer(lstLayers, pLayerInfo.Name) Is Nothing Then
                    Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.badLayer, _
                        String.Format(My.Resources.sValidateBadLayer, pLayerInfo.Name), pLayerInfo.Name))
                End If
            Next
            If Not bUsingEditTemplates AndAlso Me.TargetLayer IsNot Nothing AndAlso Me.TargetLayer.LayerName <> "" Then
                Dim pLayer As LayerItemConfig = FindLayer(lstLayers, Me.TargetLayer.LayerName)
                If pLayer Is Nothing OrElse _
                   (Me.TargetLayer.TargetLayerSubtype <> "" AndAlso Not ContainsName(pLayer.Subtypes, Me.TargetLayer.TargetLayerSubtype)) Then
                    Dim sTarget As String = Me.TargetLayer.LayerName
                    If Me.TargetLayer.TargetLayerSubtype <> "" Then sTarget = sTarget & "," & Me.TargetLayer.TargetLayerSubtype
                    Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.badTargetLayer, _
                        String.Format(My.Resources.sValidateBadTargetLayer, sTarget), sTarget))
                End If
            End If
            If bUsingEditTemplates AndAlso Me.TemplateItem IsNot Nothing AndAlso Me.TemplateItem.TemplateName <> "" Then
                Dim bFound As Boolean = False
                For Each pTemplate As StepTemplateInfo In pConfig.GetCompositeTemplates(Me.DataFrame)
                    If String.Compare(pTemplate.LayerName, Me.TemplateItem.LayerName, True) = 0 AndAlso _
                       String.Compare(pTemplate.TemplateName, Me.TemplateItem.TemplateName, True) = 0 Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.badTemplate, _
                        String.Format(My.Resources.sValidateBadTemplate, Me.TemplateItem.TemplateName, Me.TemplateItem.LayerName), Me.TemplateItem.TemplateName))
                End If
            End If
        End If

        If Me.Description.DescriptionTextLength = 0 Then
            Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.BadDesignDescription, _
                My.Resources.sValidateNoDescription, ""))
        End If
        ' The root of a workflow is left out of the configuration rule: it stands for the workflow.
        If Me.TreeNode IsNot Nothing Then
            Dim bHasChildSteps As Boolean = False
            For Each nChild As TreeNode In Me.TreeNode.Nodes
                If Not CType(nChild.Tag, StepInfo).ReadOnly Then bHasChildSteps = True
            Next
            If bHasChildSteps Then
                If Me.HasConfiguration() Then
                    Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.BadDesignParentConfig, _
                        My.Resources.sValidateParentConfigured, ""))
                End If
            ElseIf Me.TreeNode.Parent IsNot Nothing AndAlso Not Me.HasConfiguration() Then
                Me.mValidationItems.Add(New ValidationItem(enumValidationItemType.BadDesignConfig, _
                    My.Resources.sValidateNoConfiguration, ""))
            End If
        End If

        Dim sbErrs As New StringBuilder
        For Each pItem As ValidationItem In Me.mValidationItems
            If sbErrs.Length > 0 Then sbErrs.Append(vbNewLine)
            sbErrs.Append(pItem.ToStringInternal)
        Next
        Return sbErrs.ToString()
    End Function

    ''' <summary>
    ''' True when the step runs a command or tool or sets a map property.
    ''' </summary>
    Private Function HasConfiguration() As Boolean
        Return Me.mCommandItems.Count > 0 OrElse Me.mGPItems.Count > 0 OrElse _
               Me.DataFrame <> "" OrElse Me.LayerInfo.Count > 0 OrElse Me.TargetLayer IsNot Nothing OrElse Me.TemplateItem IsNot Nothing
    End Function

    Private Shared Function ContainsName(ByVal colNames As IEnumerable, ByVal sName As String) As Boolean
        For Each sItem As String In colNames
            If String.Compare(sItem, sName, True) = 0 Then Return True
        Next
        Return False
    End Function

    Private Shared Function FindLayer(ByVal lstLayers As IList, ByVal sName As String) As LayerItemConfig
        For Each pLayer As LayerItemConfig In lstLayers
            If String.Compare(pLayer.LayerName, sName, True) = 0 Then Return pLayer
        Next
        Return Nothing
    End Function

#End Region

End Class
