Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Esri.Apf.Apps.TaskAssistantSDK.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property sAboutBuild() As String
            Get
                Return ResourceManager.GetString("sAboutBuild", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAboutTAM1() As String
            Get
                Return ResourceManager.GetString("sAboutTAM1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAboutTAM2() As String
            Get
                Return ResourceManager.GetString("sAboutTAM2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAboutTAM3() As String
            Get
                Return ResourceManager.GetString("sAboutTAM3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sArcMapProcess() As String
            Get
                Return ResourceManager.GetString("sArcMapProcess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateCaption() As String
            Get
                Return ResourceManager.GetString("sAssociateCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateChooseMXDCaption() As String
            Get
                Return ResourceManager.GetString("sAssociateChooseMXDCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateChooseWorkflowCaption() As String
            Get
                Return ResourceManager.GetString("sAssociateChooseWorkflowCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateError() As String
            Get
                Return ResourceManager.GetString("sAssociateError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateErrror2() As String
            Get
                Return ResourceManager.GetString("sAssociateErrror2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateMXDError() As String
            Get
                Return ResourceManager.GetString("sAssociateMXDError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateMXDTooltip() As String
            Get
                Return ResourceManager.GetString("sAssociateMXDTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateRemoveAll() As String
            Get
                Return ResourceManager.GetString("sAssociateRemoveAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateWorkflowError() As String
            Get
                Return ResourceManager.GetString("sAssociateWorkflowError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociateWorkflowTooltip() As String
            Get
                Return ResourceManager.GetString("sAssociateWorkflowTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociationFileImportError() As String
            Get
                Return ResourceManager.GetString("sAssociationFileImportError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociationFileOpenCaption() As String
            Get
                Return ResourceManager.GetString("sAssociationFileOpenCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociationFileOpenErrorCaption() As String
            Get
                Return ResourceManager.GetString("sAssociationFileOpenErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sAssociationFilter() As String
            Get
                Return ResourceManager.GetString("sAssociationFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDragDropError() As String
            Get
                Return ResourceManager.GetString("sDragDropError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDragDropErrorCaption() As String
            Get
                Return ResourceManager.GetString("sDragDropErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sExport() As String
            Get
                Return ResourceManager.GetString("sExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sExportAssocationsCaption() As String
            Get
                Return ResourceManager.GetString("sExportAssocationsCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sExportAssociationsError() As String
            Get
                Return ResourceManager.GetString("sExportAssociationsError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sExportAssociationsFolderError() As String
            Get
                Return ResourceManager.GetString("sExportAssociationsFolderError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sExportTooltip() As String
            Get
                Return ResourceManager.GetString("sExportTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sHideCheckboxes() As String
            Get
                Return ResourceManager.GetString("sHideCheckboxes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImport() As String
            Get
                Return ResourceManager.GetString("sImport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImportAssocationsCaption() As String
            Get
                Return ResourceManager.GetString("sImportAssocationsCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImportAssociationsError() As String
            Get
                Return ResourceManager.GetString("sImportAssociationsError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImportAssociationsFolderError() As String
            Get
                Return ResourceManager.GetString("sImportAssociationsFolderError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImportAssociationsSelError() As String
            Get
                Return ResourceManager.GetString("sImportAssociationsSelError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sImportTooltip() As String
            Get
                Return ResourceManager.GetString("sImportTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLoadStylesWorkflow() As String
            Get
                Return ResourceManager.GetString("sLoadStylesWorkflow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNewStep() As String
            Get
                Return ResourceManager.GetString("sNewStep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNewStepAddError() As String
            Get
                Return ResourceManager.GetString("sNewStepAddError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNewStepAddErrorCaption() As String
            Get
                Return ResourceManager.GetString("sNewStepAddErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeInformation() As String
            Get
                Return ResourceManager.GetString("sNodeInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveDownError() As String
            Get
                Return ResourceManager.GetString("sNodeMoveDownError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveError() As String
            Get
                Return ResourceManager.GetString("sNodeMoveError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveLeftError() As String
            Get
                Return ResourceManager.GetString("sNodeMoveLeftError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveLeftError2() As String
            Get
                Return ResourceManager.GetString("sNodeMoveLeftError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveRightError() As String
            Get
                Return ResourceManager.GetString("sNodeMoveRightError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveRightError2() As String
            Get
                Return ResourceManager.GetString("sNodeMoveRightError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodeMoveUpError() As String
            Get
                Return ResourceManager.GetString("sNodeMoveUpError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodePasteError() As String
            Get
                Return ResourceManager.GetString("sNodePasteError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodePasteError2() As String
            Get
                Return ResourceManager.GetString("sNodePasteError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodePasteError3() As String
            Get
                Return ResourceManager.GetString("sNodePasteError3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodePasteErrorCaption() As String
            Get
                Return ResourceManager.GetString("sNodePasteErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodePasteErrorCaption2() As String
            Get
                Return ResourceManager.GetString("sNodePasteErrorCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodesDeleteAll() As String
            Get
                Return ResourceManager.GetString("sNodesDeleteAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodesDeleteAll2() As String
            Get
                Return ResourceManager.GetString("sNodesDeleteAll2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodesDeleteCaption() As String
            Get
                Return ResourceManager.GetString("sNodesDeleteCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodesDeleteCaption2() As String
            Get
                Return ResourceManager.GetString("sNodesDeleteCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodesDeleteError() As String
            Get
                Return ResourceManager.GetString("sNodesDeleteError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sNodesDeleteErrorCaption() As String
            Get
                Return ResourceManager.GetString("sNodesDeleteErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOpenDocArcMapFilter() As String
            Get
                Return ResourceManager.GetString("sOpenDocArcMapFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sOpenDocTAMFilter() As String
            Get
                Return ResourceManager.GetString("sOpenDocTAMFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPasteStepCaption() As String
            Get
                Return ResourceManager.GetString("sPasteStepCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShowCheckboxes() As String
            Get
                Return ResourceManager.GetString("sShowCheckboxes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStepDisabledEnforceOrder() As String
            Get
                Return ResourceManager.GetString("sStepDisabledEnforceOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStepDisabledExecuted() As String
            Get
                Return ResourceManager.GetString("sStepDisabledExecuted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStepDisabledNotExecuted() As String
            Get
                Return ResourceManager.GetString("sStepDisabledNotExecuted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStepDisabledReset() As String
            Get
                Return ResourceManager.GetString("sStepDisabledReset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sStepInvalidError() As String
            Get
                Return ResourceManager.GetString("sStepInvalidError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTaskAssistantVersion() As String
            Get
                Return ResourceManager.GetString("sTaskAssistantVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sToolbarHide() As String
            Get
                Return ResourceManager.GetString("sToolbarHide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sToolbarShow() As String
            Get
                Return ResourceManager.GetString("sToolbarShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTransformFileCaption() As String
            Get
                Return ResourceManager.GetString("sTransformFileCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTransformFileCaption2() As String
            Get
                Return ResourceManager.GetString("sTransformFileCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sTransformFileLoadError() As String
            Get
                Return ResourceManager.GetString("sTransformFileLoadError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUserProfileSettingsCaption() As String
            Get
                Return ResourceManager.GetString("sUserProfileSettingsCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUserProfileWriteError() As String
            Get
                Return ResourceManager.GetString("sUserProfileWriteError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sUserProfileWriteError2() As String
            Get
                Return ResourceManager.GetString("sUserProfileWriteError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixError() As String
            Get
                Return ResourceManager.GetString("sValidateFixError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixError2() As String
            Get
                Return ResourceManager.GetString("sValidateFixError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixError3() As String
            Get
                Return ResourceManager.GetString("sValidateFixError3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixError4() As String
            Get
                Return ResourceManager.GetString("sValidateFixError4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixErrorCaption() As String
            Get
                Return ResourceManager.GetString("sValidateFixErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixWarning() As String
            Get
                Return ResourceManager.GetString("sValidateFixWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixWarningNoConfiguration() As String
            Get
                Return ResourceManager.GetString("sValidateFixWarningNoConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixWarningNoDescription() As String
            Get
                Return ResourceManager.GetString("sValidateFixWarningNoDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateFixWarningParentConfigured() As String
            Get
                Return ResourceManager.GetString("sValidateFixWarningParentConfigured", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWarningsButtonText() As String
            Get
                Return ResourceManager.GetString("sWarningsButtonText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadCheckConfig() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadCheckConfig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadMsg() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadMsg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadNoneFound() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadNoneFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadNoneFoundCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadNoneFoundCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadNotFound() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowAutoloadNotFoundCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowAutoloadNotFoundCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowCloseAll() As String
            Get
                Return ResourceManager.GetString("sWorkflowCloseAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowCloseAllCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowCloseAllCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowCloseError() As String
            Get
                Return ResourceManager.GetString("sWorkflowCloseError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowCloseError2() As String
            Get
                Return ResourceManager.GetString("sWorkflowCloseError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowCloseErrorCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowCloseErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowCloseErrorCaption2() As String
            Get
                Return ResourceManager.GetString("sWorkflowCloseErrorCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertError() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertError2() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertErrorCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertErrorCaption2() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertErrorCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertMsg() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertMsg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertMsg2() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertMsg2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertSave() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowConvertSaveCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowConvertSaveCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowInvalidFormat() As String
            Get
                Return ResourceManager.GetString("sWorkflowInvalidFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowLoadError() As String
            Get
                Return ResourceManager.GetString("sWorkflowLoadError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowLoadError2() As String
            Get
                Return ResourceManager.GetString("sWorkflowLoadError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowLoadError3() As String
            Get
                Return ResourceManager.GetString("sWorkflowLoadError3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowLoadErrorCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowLoadErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowLoadErrorCaption2() As String
            Get
                Return ResourceManager.GetString("sWorkflowLoadErrorCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowNotLoaded() As String
            Get
                Return ResourceManager.GetString("sWorkflowNotLoaded", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowOldFormat() As String
            Get
                Return ResourceManager.GetString("sWorkflowOldFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowOpenCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowOpenCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowParseError() As String
            Get
                Return ResourceManager.GetString("sWorkflowParseError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowParseError2() As String
            Get
                Return ResourceManager.GetString("sWorkflowParseError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowPasteError() As String
            Get
                Return ResourceManager.GetString("sWorkflowPasteError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowPasteError2() As String
            Get
                Return ResourceManager.GetString("sWorkflowPasteError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowPasteErrorCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowPasteErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowReadError() As String
            Get
                Return ResourceManager.GetString("sWorkflowReadError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowReadErrorCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowReadErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSave() As String
            Get
                Return ResourceManager.GetString("sWorkflowSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSaveAs() As String
            Get
                Return ResourceManager.GetString("sWorkflowSaveAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSaveCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowSaveCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSaveCaption2() As String
            Get
                Return ResourceManager.GetString("sWorkflowSaveCaption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSaveError() As String
            Get
                Return ResourceManager.GetString("sWorkflowSaveError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSavedCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowSavedCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowSavedMsg() As String
            Get
                Return ResourceManager.GetString("sWorkflowSavedMsg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowUnsupportedElements() As String
            Get
                Return ResourceManager.GetString("sWorkflowUnsupportedElements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowUnsupportedElementsDesigner() As String
            Get
                Return ResourceManager.GetString("sWorkflowUnsupportedElementsDesigner", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowUnsupportedElementsExist() As String
            Get
                Return ResourceManager.GetString("sWorkflowUnsupportedElementsExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowUnsupportedElementsUser() As String
            Get
                Return ResourceManager.GetString("sWorkflowUnsupportedElementsUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowValidation() As String
            Get
                Return ResourceManager.GetString("sWorkflowValidation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowValidationCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowValidationCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowWriteError() As String
            Get
                Return ResourceManager.GetString("sWorkflowWriteError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowWriteError3() As String
            Get
                Return ResourceManager.GetString("sWorkflowWriteError3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowWriteError4() As String
            Get
                Return ResourceManager.GetString("sWorkflowWriteError4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sWorkflowWriteErrorCaption() As String
            Get
                Return ResourceManager.GetString("sWorkflowWriteErrorCaption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateBadDataFrame() As String
            Get
                Return ResourceManager.GetString("sValidateBadDataFrame", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateBadLayer() As String
            Get
                Return ResourceManager.GetString("sValidateBadLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateBadTargetLayer() As String
            Get
                Return ResourceManager.GetString("sValidateBadTargetLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateBadTemplate() As String
            Get
                Return ResourceManager.GetString("sValidateBadTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateNoDescription() As String
            Get
                Return ResourceManager.GetString("sValidateNoDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateParentConfigured() As String
            Get
                Return ResourceManager.GetString("sValidateParentConfigured", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateNoConfiguration() As String
            Get
                Return ResourceManager.GetString("sValidateNoConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateErrorItem() As String
            Get
                Return ResourceManager.GetString("sValidateErrorItem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sValidateWarningItem() As String
            Get
                Return ResourceManager.GetString("sValidateWarningItem", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
