Namespace Localization

    Partial Friend Module AppStrings

        Friend ReadOnly Property txtRunout() As String
            Get
                Return ResourceManager.GetString("txtRunout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSampleSize() As String
            Get
                Return ResourceManager.GetString("txtSampleSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSampling() As String
            Get
                Return ResourceManager.GetString("txtSampling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSamplingInfo() As String
            Get
                Return ResourceManager.GetString("txtSamplingInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSamplingLength() As String
            Get
                Return ResourceManager.GetString("txtSamplingLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaturation() As String
            Get
                Return ResourceManager.GetString("txtSaturation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSatValidation() As String
            Get
                Return ResourceManager.GetString("txtSatValidation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSave() As String
            Get
                Return ResourceManager.GetString("txtSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveAndRecovery() As String
            Get
                Return ResourceManager.GetString("txtSaveAndRecovery", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveAs() As String
            Get
                Return ResourceManager.GetString("txtSaveAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveAsNewProject() As String
            Get
                Return ResourceManager.GetString("txtSaveAsNewProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveChangesAndExit() As String
            Get
                Return ResourceManager.GetString("txtSaveChangesAndExit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveDrawingToPdfDesc() As String
            Get
                Return ResourceManager.GetString("txtSaveDrawingToPdfDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveLocationNotSpecifiedPrompt() As String
            Get
                Return ResourceManager.GetString("txtSaveLocationNotSpecifiedPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveLoginInformation() As String
            Get
                Return ResourceManager.GetString("txtSaveLoginInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveProjectAs() As String
            Get
                Return ResourceManager.GetString("txtSaveProjectAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveProjectAsTemplate() As String
            Get
                Return ResourceManager.GetString("txtSaveProjectAsTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSaveProjectCopy() As String
            Get
                Return ResourceManager.GetString("txtSaveProjectCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSavePropertiesTTip() As String
            Get
                Return ResourceManager.GetString("txtSavePropertiesTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtScrollBars() As String
            Get
                Return ResourceManager.GetString("txtScrollBars", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSearchableText() As String
            Get
                Return ResourceManager.GetString("txtSearchableText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSecondaryUnits() As String
            Get
                Return ResourceManager.GetString("txtSecondaryUnits", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSecondRequirement() As String
            Get
                Return ResourceManager.GetString("txtSecondRequirement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSeconds() As String
            Get
                Return ResourceManager.GetString("txtSeconds", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSeeDrawing() As String
            Get
                Return ResourceManager.GetString("txtSeeDrawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSeeHoleCallout() As String
            Get
                Return ResourceManager.GetString("txtSeeHoleCallout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSeeSurfaceFinish() As String
            Get
                Return ResourceManager.GetString("txtSeeSurfaceFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSeeWeldSymbol() As String
            Get
                Return ResourceManager.GetString("txtSeeWeldSymbol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelect() As String
            Get
                Return ResourceManager.GetString("txtSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectAll() As String
            Get
                Return ResourceManager.GetString("txtSelectAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectBalloons() As String
            Get
                Return ResourceManager.GetString("txtSelectBalloons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectCompareDrawing() As String
            Get
                Return ResourceManager.GetString("txtSelectCompareDrawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectCustomProperty() As String
            Get
                Return ResourceManager.GetString("txtSelectCustomProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectDeselect() As String
            Get
                Return ResourceManager.GetString("txtSelectDeselect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectDrawing() As String
            Get
                Return ResourceManager.GetString("txtSelectDrawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelected() As String
            Get
                Return ResourceManager.GetString("txtSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectedShort() As String
            Get
                Return ResourceManager.GetString("txtSelectedShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectForExport() As String
            Get
                Return ResourceManager.GetString("txtSelectForExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelection() As String
            Get
                Return ResourceManager.GetString("txtSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectionTool() As String
            Get
                Return ResourceManager.GetString("txtSelectionTool", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectPan() As String
            Get
                Return ResourceManager.GetString("txtSelectPan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectRegion() As String
            Get
                Return ResourceManager.GetString("txtSelectRegion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectRegionTTip() As String
            Get
                Return ResourceManager.GetString("txtSelectRegionTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectReplacementDrawing() As String
            Get
                Return ResourceManager.GetString("txtSelectReplacementDrawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSelectRows() As String
            Get
                Return ResourceManager.GetString("txtSelectRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSendTimeout() As String
            Get
                Return ResourceManager.GetString("txtSendTimeout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSendTimeoutTTip() As String
            Get
                Return ResourceManager.GetString("txtSendTimeoutTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSeparatePDFForEach() As String
            Get
                Return ResourceManager.GetString("txtSeparatePDFForEach", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSerial() As String
            Get
                Return ResourceManager.GetString("txtSerial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSerializationError() As String
            Get
                Return ResourceManager.GetString("txtSerializationError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSerialNumber() As String
            Get
                Return ResourceManager.GetString("txtSerialNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtServer() As String
            Get
                Return ResourceManager.GetString("txtServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtServerName() As String
            Get
                Return ResourceManager.GetString("txtServerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtServerNameTTip() As String
            Get
                Return ResourceManager.GetString("txtServerNameTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSetTemplateAsCurrentlyActive() As String
            Get
                Return ResourceManager.GetString("txtSetTemplateAsCurrentlyActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSettings() As String
            Get
                Return ResourceManager.GetString("txtSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSetupGrid() As String
            Get
                Return ResourceManager.GetString("txtSetupGrid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSetupGridHint() As String
            Get
                Return ResourceManager.GetString("txtSetupGridHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSFSymbolXOffsetTTip() As String
            Get
                Return ResourceManager.GetString("txtSFSymbolXOffsetTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSFSymbolYOffsetTTip() As String
            Get
                Return ResourceManager.GetString("txtSFSymbolYOffsetTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShaftFit() As String
            Get
                Return ResourceManager.GetString("txtShaftFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShape() As String
            Get
                Return ResourceManager.GetString("txtShape", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShareTheCredit() As String
            Get
                Return ResourceManager.GetString("txtShareTheCredit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSharpen() As String
            Get
                Return ResourceManager.GetString("txtSharpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSharpenFilterTTip() As String
            Get
                Return ResourceManager.GetString("txtSharpenFilterTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSheet() As String
            Get
                Return ResourceManager.GetString("txtSheet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSheetFormat() As String
            Get
                Return ResourceManager.GetString("txtSheetFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShow() As String
            Get
                Return ResourceManager.GetString("txtShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShowColumn() As String
            Get
                Return ResourceManager.GetString("txtShowColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShown() As String
            Get
                Return ResourceManager.GetString("txtShown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShowToolbarAbove() As String
            Get
                Return ResourceManager.GetString("txtShowToolbarAbove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtShowToolbarBelow() As String
            Get
                Return ResourceManager.GetString("txtShowToolbarBelow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSingleMultilineNotes() As String
            Get
                Return ResourceManager.GetString("txtSingleMultilineNotes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSize() As String
            Get
                Return ResourceManager.GetString("txtSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSolid() As String
            Get
                Return ResourceManager.GetString("txtSolid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSort() As String
            Get
                Return ResourceManager.GetString("txtSort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSortAscending() As String
            Get
                Return ResourceManager.GetString("txtSortAscending", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSortCharacteristics() As String
            Get
                Return ResourceManager.GetString("txtSortCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSortDescending() As String
            Get
                Return ResourceManager.GetString("txtSortDescending", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSource() As String
            Get
                Return ResourceManager.GetString("txtSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSourcePath() As String
            Get
                Return ResourceManager.GetString("txtSourcePath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecData() As String
            Get
                Return ResourceManager.GetString("txtSpecData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecification() As String
            Get
                Return ResourceManager.GetString("txtSpecification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecificationImage() As String
            Get
                Return ResourceManager.GetString("txtSpecificationImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecificationNoGDT() As String
            Get
                Return ResourceManager.GetString("txtSpecificationNoGDT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecificationNumber() As String
            Get
                Return ResourceManager.GetString("txtSpecificationNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecificationNumeric() As String
            Get
                Return ResourceManager.GetString("txtSpecificationNumeric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecifications() As String
            Get
                Return ResourceManager.GetString("txtSpecifications", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecificationTag() As String
            Get
                Return ResourceManager.GetString("txtSpecificationTag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecifyExportFileFormat() As String
            Get
                Return ResourceManager.GetString("txtSpecifyExportFileFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecifyNumberOfTimes() As String
            Get
                Return ResourceManager.GetString("txtSpecifyNumberOfTimes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecifyPortNumber() As String
            Get
                Return ResourceManager.GetString("txtSpecifyPortNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecifyRegion() As String
            Get
                Return ResourceManager.GetString("txtSpecifyRegion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpecifyZoomPercentage() As String
            Get
                Return ResourceManager.GetString("txtSpecifyZoomPercentage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSplitChamferDimensions() As String
            Get
                Return ResourceManager.GetString("txtSplitChamferDimensions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSplitDimTTip() As String
            Get
                Return ResourceManager.GetString("txtSplitDimTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSpreadsheetCreateErrorFmt() As String
            Get
                Return ResourceManager.GetString("txtSpreadsheetCreateErrorFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSquare() As String
            Get
                Return ResourceManager.GetString("txtSquare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSquareCircle() As String
            Get
                Return ResourceManager.GetString("txtSquareCircle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStandardColors() As String
            Get
                Return ResourceManager.GetString("txtStandardColors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStandardDeviation() As String
            Get
                Return ResourceManager.GetString("txtStandardDeviation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStartingValue() As String
            Get
                Return ResourceManager.GetString("txtStartingValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStartNumber() As String
            Get
                Return ResourceManager.GetString("txtStartNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStatus() As String
            Get
                Return ResourceManager.GetString("txtStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStraightness() As String
            Get
                Return ResourceManager.GetString("txtStraightness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStretchFilterTTip() As String
            Get
                Return ResourceManager.GetString("txtStretchFilterTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStretchPercentage() As String
            Get
                Return ResourceManager.GetString("txtStretchPercentage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtStyle() As String
            Get
                Return ResourceManager.GetString("txtStyle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSubset() As String
            Get
                Return ResourceManager.GetString("txtSubset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSubType() As String
            Get
                Return ResourceManager.GetString("txtSubType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSupplierCode() As String
            Get
                Return ResourceManager.GetString("txtSupplierCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSurfaceFinish() As String
            Get
                Return ResourceManager.GetString("txtSurfaceFinish", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSurfaceFinishes() As String
            Get
                Return ResourceManager.GetString("txtSurfaceFinishes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSurfaceFinishSymbol() As String
            Get
                Return ResourceManager.GetString("txtSurfaceFinishSymbol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSurfacePattern() As String
            Get
                Return ResourceManager.GetString("txtSurfacePattern", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSurfaceProfileTTip() As String
            Get
                Return ResourceManager.GetString("txtSurfaceProfileTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSWIAPPMsgTitle() As String
            Get
                Return ResourceManager.GetString("txtSWIAPPMsgTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSymbol() As String
            Get
                Return ResourceManager.GetString("txtSymbol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSymbolBalloonPosition() As String
            Get
                Return ResourceManager.GetString("txtSymbolBalloonPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtSymmetry() As String
            Get
                Return ResourceManager.GetString("txtSymmetry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTableManager() As String
            Get
                Return ResourceManager.GetString("txtTableManager", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplate() As String
            Get
                Return ResourceManager.GetString("txtTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplateConversionWarning() As String
            Get
                Return ResourceManager.GetString("txtTemplateConversionWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplateEditor() As String
            Get
                Return ResourceManager.GetString("txtTemplateEditor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplateMissing() As String
            Get
                Return ResourceManager.GetString("txtTemplateMissing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplateName() As String
            Get
                Return ResourceManager.GetString("txtTemplateName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplatePath() As String
            Get
                Return ResourceManager.GetString("txtTemplatePath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplates() As String
            Get
                Return ResourceManager.GetString("txtTemplates", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplatesDictionary() As String
            Get
                Return ResourceManager.GetString("txtTemplatesDictionary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTemplateType() As String
            Get
                Return ResourceManager.GetString("txtTemplateType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtText() As String
            Get
                Return ResourceManager.GetString("txtText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTextColor() As String
            Get
                Return ResourceManager.GetString("txtTextColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTextExtraction() As String
            Get
                Return ResourceManager.GetString("txtTextExtraction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTextSize() As String
            Get
                Return ResourceManager.GetString("txtTextSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtThemeColors() As String
            Get
                Return ResourceManager.GetString("txtThemeColors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtThirdRequirement() As String
            Get
                Return ResourceManager.GetString("txtThirdRequirement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtThree() As String
            Get
                Return ResourceManager.GetString("txtThree", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtThumbnails() As String
            Get
                Return ResourceManager.GetString("txtThumbnails", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTight() As String
            Get
                Return ResourceManager.GetString("txtTight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTightened() As String
            Get
                Return ResourceManager.GetString("txtTightened", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTitle() As String
            Get
                Return ResourceManager.GetString("txtTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToggleCase() As String
            Get
                Return ResourceManager.GetString("txtToggleCase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToggleFramedChars() As String
            Get
                Return ResourceManager.GetString("txtToggleFramedChars", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToggleOCR() As String
            Get
                Return ResourceManager.GetString("txtToggleOCR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToggleVisibility() As String
            Get
                Return ResourceManager.GetString("txtToggleVisibility", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTolerance() As String
            Get
                Return ResourceManager.GetString("txtTolerance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToleranceOCRTTip() As String
            Get
                Return ResourceManager.GetString("txtToleranceOCRTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToleranceSettings() As String
            Get
                Return ResourceManager.GetString("txtToleranceSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToleranceSource() As String
            Get
                Return ResourceManager.GetString("txtToleranceSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTop() As String
            Get
                Return ResourceManager.GetString("txtTop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTopCenter() As String
            Get
                Return ResourceManager.GetString("txtTopCenter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTopLeft() As String
            Get
                Return ResourceManager.GetString("txtTopLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTopLeftHint() As String
            Get
                Return ResourceManager.GetString("txtTopLeftHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTopRight() As String
            Get
                Return ResourceManager.GetString("txtTopRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTopRightHint() As String
            Get
                Return ResourceManager.GetString("txtTopRightHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtToptoBottom() As String
            Get
                Return ResourceManager.GetString("txtToptoBottom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTotalRunout() As String
            Get
                Return ResourceManager.GetString("txtTotalRunout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTraineddataDictionaryFilter() As String
            Get
                Return ResourceManager.GetString("txtTraineddataDictionaryFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTransfer() As String
            Get
                Return ResourceManager.GetString("txtTransfer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTriangle() As String
            Get
                Return ResourceManager.GetString("txtTriangle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtTwo() As String
            Get
                Return ResourceManager.GetString("txtTwo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtType() As String
            Get
                Return ResourceManager.GetString("txtType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnassigned() As String
            Get
                Return ResourceManager.GetString("txtUnassigned", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnassignResults() As String
            Get
                Return ResourceManager.GetString("txtUnassignResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUndefinedPaperSize() As String
            Get
                Return ResourceManager.GetString("txtUndefinedPaperSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnderline() As String
            Get
                Return ResourceManager.GetString("txtUnderline", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnexpectedUnits() As String
            Get
                Return ResourceManager.GetString("txtUnexpectedUnits", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUngroup() As String
            Get
                Return ResourceManager.GetString("txtUngroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnitOfMeasure() As String
            Get
                Return ResourceManager.GetString("txtUnitOfMeasure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnits() As String
            Get
                Return ResourceManager.GetString("txtUnits", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnitSystem() As String
            Get
                Return ResourceManager.GetString("txtUnitSystem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnknown() As String
            Get
                Return ResourceManager.GetString("txtUnknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnknownHoleFit() As String
            Get
                Return ResourceManager.GetString("txtUnknownHoleFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnknownShaftFit() As String
            Get
                Return ResourceManager.GetString("txtUnknownShaftFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnrecognizedPrompt() As String
            Get
                Return ResourceManager.GetString("txtUnrecognizedPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnrecognizedSymbols() As String
            Get
                Return ResourceManager.GetString("txtUnrecognizedSymbols", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUnspecified() As String
            Get
                Return ResourceManager.GetString("txtUnspecified", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUpdateProject() As String
            Get
                Return ResourceManager.GetString("txtUpdateProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUpgrade() As String
            Get
                Return ResourceManager.GetString("txtUpgrade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUpgradeForAddins() As String
            Get
                Return ResourceManager.GetString("txtUpgradeForAddins", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUpper() As String
            Get
                Return ResourceManager.GetString("txtUpper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUpperLimit() As String
            Get
                Return ResourceManager.GetString("txtUpperLimit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUpperLimitShort() As String
            Get
                Return ResourceManager.GetString("txtUpperLimitShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseCustomFontSize() As String
            Get
                Return ResourceManager.GetString("txtUseCustomFontSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseCustomListsSource() As String
            Get
                Return ResourceManager.GetString("txtUseCustomListsSource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseDefault() As String
            Get
                Return ResourceManager.GetString("txtUseDefault", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseDragHandles() As String
            Get
                Return ResourceManager.GetString("txtUseDragHandles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseMXpertDisplaySettings() As String
            Get
                Return ResourceManager.GetString("txtUseMXpertDisplaySettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseNodelockedAsBackup() As String
            Get
                Return ResourceManager.GetString("txtUseNodelockedAsBackup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseNodeLockedAsBackupTTip() As String
            Get
                Return ResourceManager.GetString("txtUseNodeLockedAsBackupTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseOverriddenValue() As String
            Get
                Return ResourceManager.GetString("txtUseOverriddenValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUser() As String
            Get
                Return ResourceManager.GetString("txtUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUserDefined() As String
            Get
                Return ResourceManager.GetString("txtUserDefined", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUserErrorMessage() As String
            Get
                Return ResourceManager.GetString("txtUserErrorMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUserErrorMessageClose() As String
            Get
                Return ResourceManager.GetString("txtUserErrorMessageClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUserName() As String
            Get
                Return ResourceManager.GetString("txtUserName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseSecondaryValue() As String
            Get
                Return ResourceManager.GetString("txtUseSecondaryValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseSelectedCustDictionary() As String
            Get
                Return ResourceManager.GetString("txtUseSelectedCustDictionary", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseSpecificLayer() As String
            Get
                Return ResourceManager.GetString("txtUseSpecificLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtUseSystemDecimalSeparator() As String
            Get
                Return ResourceManager.GetString("txtUseSystemDecimalSeparator", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtValidation() As String
            Get
                Return ResourceManager.GetString("txtValidation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtValue() As String
            Get
                Return ResourceManager.GetString("txtValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtValues() As String
            Get
                Return ResourceManager.GetString("txtValues", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVarious() As String
            Get
                Return ResourceManager.GetString("txtVarious", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVDA() As String
            Get
                Return ResourceManager.GetString("txtVDA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVDABalloon() As String
            Get
                Return ResourceManager.GetString("txtVDABalloon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVendor() As String
            Get
                Return ResourceManager.GetString("txtVendor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVendorNumber() As String
            Get
                Return ResourceManager.GetString("txtVendorNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVendors() As String
            Get
                Return ResourceManager.GetString("txtVendors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVerticalBasedTemplate() As String
            Get
                Return ResourceManager.GetString("txtVerticalBasedTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtView() As String
            Get
                Return ResourceManager.GetString("txtView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtViewerOptimization() As String
            Get
                Return ResourceManager.GetString("txtViewerOptimization", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtViewPart() As String
            Get
                Return ResourceManager.GetString("txtViewPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtVisibility() As String
            Get
                Return ResourceManager.GetString("txtVisibility", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWait() As String
            Get
                Return ResourceManager.GetString("txtWait", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWantToCreateNewTemplate() As String
            Get
                Return ResourceManager.GetString("txtWantToCreateNewTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWarning() As String
            Get
                Return ResourceManager.GetString("txtWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWarningBOMWillNotBePublished() As String
            Get
                Return ResourceManager.GetString("txtWarningBOMWillNotBePublished", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWarningFAIRequired() As String
            Get
                Return ResourceManager.GetString("txtWarningFAIRequired", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWarningPartialFAIRequiredFieldEmpty() As String
            Get
                Return ResourceManager.GetString("txtWarningPartialFAIRequiredFieldEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWavinessValue() As String
            Get
                Return ResourceManager.GetString("txtWavinessValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWebSafe() As String
            Get
                Return ResourceManager.GetString("txtWebSafe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWelcome() As String
            Get
                Return ResourceManager.GetString("txtWelcome", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWeld() As String
            Get
                Return ResourceManager.GetString("txtWeld", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWelds() As String
            Get
                Return ResourceManager.GetString("txtWelds", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWeldSymbol() As String
            Get
                Return ResourceManager.GetString("txtWeldSymbol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWeldSymbolXOffsetTTip() As String
            Get
                Return ResourceManager.GetString("txtWeldSymbolXOffsetTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWeldSymbolYOffsetTTip() As String
            Get
                Return ResourceManager.GetString("txtWeldSymbolYOffsetTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWhite() As String
            Get
                Return ResourceManager.GetString("txtWhite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWidth() As String
            Get
                Return ResourceManager.GetString("txtWidth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWindowSelection() As String
            Get
                Return ResourceManager.GetString("txtWindowSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtWorstCase() As String
            Get
                Return ResourceManager.GetString("txtWorstCase", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
