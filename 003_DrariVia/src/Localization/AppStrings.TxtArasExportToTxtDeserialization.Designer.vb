Option Strict On
Option Explicit On


Namespace Localization
Partial Friend Module AppStrings
    
    Friend ReadOnly Property txtArasExportIX() As String
        Get
            Return ResourceManager.GetString("txtArasExportIX", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtArasInnovator() As String
        Get
            Return ResourceManager.GetString("txtArasInnovator", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtArrowSide() As String
        Get
            Return ResourceManager.GetString("txtArrowSide", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAskToSaveChanges() As String
        Get
            Return ResourceManager.GetString("txtAskToSaveChanges", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAssemblyFAI() As String
        Get
            Return ResourceManager.GetString("txtAssemblyFAI", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAssignBy() As String
        Get
            Return ResourceManager.GetString("txtAssignBy", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAssignResults() As String
        Get
            Return ResourceManager.GetString("txtAssignResults", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAttachBalloon() As String
        Get
            Return ResourceManager.GetString("txtAttachBalloon", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAttachToJob() As String
        Get
            Return ResourceManager.GetString("txtAttachToJob", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoassign() As String
        Get
            Return ResourceManager.GetString("txtAutoassign", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoassignCMM() As String
        Get
            Return ResourceManager.GetString("txtAutoassignCMM", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoBalloon() As String
        Get
            Return ResourceManager.GetString("txtAutoBalloon", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoBalloonWizard() As String
        Get
            Return ResourceManager.GetString("txtAutoBalloonWizard", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoExtract() As String
        Get
            Return ResourceManager.GetString("txtAutoExtract", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtautomatic() As String
        Get
            Return ResourceManager.GetString("txtautomatic", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutomatically() As String
        Get
            Return ResourceManager.GetString("txtAutomatically", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutorecover() As String
        Get
            Return ResourceManager.GetString("txtAutorecover", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoSizeCellHeight() As String
        Get
            Return ResourceManager.GetString("txtAutoSizeCellHeight", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoSizeCellWidth() As String
        Get
            Return ResourceManager.GetString("txtAutoSizeCellWidth", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAutoSizeImage() As String
        Get
            Return ResourceManager.GetString("txtAutoSizeImage", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtAverageCase() As String
        Get
            Return ResourceManager.GetString("txtAverageCase", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBackgroundColor() As String
        Get
            Return ResourceManager.GetString("txtBackgroundColor", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloon() As String
        Get
            Return ResourceManager.GetString("txtBalloon", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonAppearance() As String
        Get
            Return ResourceManager.GetString("txtBalloonAppearance", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonBorderColor() As String
        Get
            Return ResourceManager.GetString("txtBalloonBorderColor", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonedBy() As String
        Get
            Return ResourceManager.GetString("txtBalloonedBy", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonFavoriteSpecialTTip() As String
        Get
            Return ResourceManager.GetString("txtBalloonFavoriteSpecialTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonFavoriteTTip() As String
        Get
            Return ResourceManager.GetString("txtBalloonFavoriteTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonFillColor() As String
        Get
            Return ResourceManager.GetString("txtBalloonFillColor", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonID() As String
        Get
            Return ResourceManager.GetString("txtBalloonID", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBallooning() As String
        Get
            Return ResourceManager.GetString("txtBallooning", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBallooningSettings() As String
        Get
            Return ResourceManager.GetString("txtBallooningSettings", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonLocationHint() As String
        Get
            Return ResourceManager.GetString("txtBalloonLocationHint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonLocations() As String
        Get
            Return ResourceManager.GetString("txtBalloonLocations", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonNumber() As String
        Get
            Return ResourceManager.GetString("txtBalloonNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonOnDrawing() As String
        Get
            Return ResourceManager.GetString("txtBalloonOnDrawing", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonPrefixSpecialTTip() As String
        Get
            Return ResourceManager.GetString("txtBalloonPrefixSpecialTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonPrefixTTip() As String
        Get
            Return ResourceManager.GetString("txtBalloonPrefixTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonShape() As String
        Get
            Return ResourceManager.GetString("txtBalloonShape", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonStyle() As String
        Get
            Return ResourceManager.GetString("txtBalloonStyle", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonTextColor() As String
        Get
            Return ResourceManager.GetString("txtBalloonTextColor", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBalloonTextSize() As String
        Get
            Return ResourceManager.GetString("txtBalloonTextSize", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBaselinePartNumber() As String
        Get
            Return ResourceManager.GetString("txtBaselinePartNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBasePtResize() As String
        Get
            Return ResourceManager.GetString("txtBasePtResize", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBasePtResizeHint() As String
        Get
            Return ResourceManager.GetString("txtBasePtResizeHint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBasic() As String
        Get
            Return ResourceManager.GetString("txtBasic", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBasicDimensionsAsReportable() As String
        Get
            Return ResourceManager.GetString("txtBasicDimensionsAsReportable", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBasicDims() As String
        Get
            Return ResourceManager.GetString("txtBasicDims", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBeforeBalloonNumber() As String
        Get
            Return ResourceManager.GetString("txtBeforeBalloonNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBillOfCharacteristics() As String
        Get
            Return ResourceManager.GetString("txtBillOfCharacteristics", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBlack() As String
        Get
            Return ResourceManager.GetString("txtBlack", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBlockSymbolMapping() As String
        Get
            Return ResourceManager.GetString("txtBlockSymbolMapping", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBlockSymbols() As String
        Get
            Return ResourceManager.GetString("txtBlockSymbols", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBlueValidation() As String
        Get
            Return ResourceManager.GetString("txtBlueValidation", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBOM() As String
        Get
            Return ResourceManager.GetString("txtBOM", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBOMData() As String
        Get
            Return ResourceManager.GetString("txtBOMData", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBOMTag() As String
        Get
            Return ResourceManager.GetString("txtBOMTag", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBonus() As String
        Get
            Return ResourceManager.GetString("txtBonus", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBonusTol() As String
        Get
            Return ResourceManager.GetString("txtBonusTol", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBorder() As String
        Get
            Return ResourceManager.GetString("txtBorder", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBorderColor() As String
        Get
            Return ResourceManager.GetString("txtBorderColor", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottom() As String
        Get
            Return ResourceManager.GetString("txtBottom", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottomCenter() As String
        Get
            Return ResourceManager.GetString("txtBottomCenter", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottomLeft() As String
        Get
            Return ResourceManager.GetString("txtBottomLeft", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottomLeftHint() As String
        Get
            Return ResourceManager.GetString("txtBottomLeftHint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottomRight() As String
        Get
            Return ResourceManager.GetString("txtBottomRight", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottomRightHint() As String
        Get
            Return ResourceManager.GetString("txtBottomRightHint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBottomtoTop() As String
        Get
            Return ResourceManager.GetString("txtBottomtoTop", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBox() As String
        Get
            Return ResourceManager.GetString("txtBox", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBoxCharacteristics() As String
        Get
            Return ResourceManager.GetString("txtBoxCharacteristics", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBrightness() As String
        Get
            Return ResourceManager.GetString("txtBrightness", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBrightnessValidation() As String
        Get
            Return ResourceManager.GetString("txtBrightnessValidation", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBrowse() As String
        Get
            Return ResourceManager.GetString("txtBrowse", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBrowseInspListTip() As String
        Get
            Return ResourceManager.GetString("txtBrowseInspListTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBrowseToTemplateLocation() As String
        Get
            Return ResourceManager.GetString("txtBrowseToTemplateLocation", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBtnNo() As String
        Get
            Return ResourceManager.GetString("txtBtnNo", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBtnYes() As String
        Get
            Return ResourceManager.GetString("txtBtnYes", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtByDocDefaults() As String
        Get
            Return ResourceManager.GetString("txtByDocDefaults", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtByPrecision() As String
        Get
            Return ResourceManager.GetString("txtByPrecision", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtByRange() As String
        Get
            Return ResourceManager.GetString("txtByRange", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtBytes() As String
        Get
            Return ResourceManager.GetString("txtBytes", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCacheDirectory() As String
        Get
            Return ResourceManager.GetString("txtCacheDirectory", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCADSymbols() As String
        Get
            Return ResourceManager.GetString("txtCADSymbols", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCalloutCriteriaTTip() As String
        Get
            Return ResourceManager.GetString("txtCalloutCriteriaTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCancel() As String
        Get
            Return ResourceManager.GetString("txtCancel", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCancelTTip() As String
        Get
            Return ResourceManager.GetString("txtCancelTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCaption() As String
        Get
            Return ResourceManager.GetString("txtCaption", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCapture() As String
        Get
            Return ResourceManager.GetString("txtCapture", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCaptureRectangle() As String
        Get
            Return ResourceManager.GetString("txtCaptureRectangle", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCaptures() As String
        Get
            Return ResourceManager.GetString("txtCaptures", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCentimeters() As String
        Get
            Return ResourceManager.GetString("txtCentimeters", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCertificateNumber() As String
        Get
            Return ResourceManager.GetString("txtCertificateNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChange() As String
        Get
            Return ResourceManager.GetString("txtChange", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChangeNumber() As String
        Get
            Return ResourceManager.GetString("txtChangeNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChangeNumberNewNumber() As String
        Get
            Return ResourceManager.GetString("txtChangeNumberNewNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChangeNumberTitle() As String
        Get
            Return ResourceManager.GetString("txtChangeNumberTitle", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChangeNumberUdateAll() As String
        Get
            Return ResourceManager.GetString("txtChangeNumberUdateAll", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChangesbeforeautosave() As String
        Get
            Return ResourceManager.GetString("txtChangesbeforeautosave", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharacteristic() As String
        Get
            Return ResourceManager.GetString("txtCharacteristic", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharacteristicInfo() As String
        Get
            Return ResourceManager.GetString("txtCharacteristicInfo", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharacteristics() As String
        Get
            Return ResourceManager.GetString("txtCharacteristics", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharacteristicsTable() As String
        Get
            Return ResourceManager.GetString("txtCharacteristicsTable", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharacteristicTree() As String
        Get
            Return ResourceManager.GetString("txtCharacteristicTree", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharNo() As String
        Get
            Return ResourceManager.GetString("txtCharNo", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharNumber() As String
        Get
            Return ResourceManager.GetString("txtCharNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCharZone() As String
        Get
            Return ResourceManager.GetString("txtCharZone", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChecked() As String
        Get
            Return ResourceManager.GetString("txtChecked", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCheckedBy() As String
        Get
            Return ResourceManager.GetString("txtCheckedBy", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCheckedByDate() As String
        Get
            Return ResourceManager.GetString("txtCheckedByDate", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCheckLicense() As String
        Get
            Return ResourceManager.GetString("txtCheckLicense", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCheckLicenseTTip() As String
        Get
            Return ResourceManager.GetString("txtCheckLicenseTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChkAutosave() As String
        Get
            Return ResourceManager.GetString("txtChkAutosave", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChooseFilesToUpload() As String
        Get
            Return ResourceManager.GetString("txtChooseFilesToUpload", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtChooseXMLFile() As String
        Get
            Return ResourceManager.GetString("txtChooseXMLFile", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCircle() As String
        Get
            Return ResourceManager.GetString("txtCircle", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCircular() As String
        Get
            Return ResourceManager.GetString("txtCircular", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCircularity() As String
        Get
            Return ResourceManager.GetString("txtCircularity", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCircularRunout() As String
        Get
            Return ResourceManager.GetString("txtCircularRunout", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClassification() As String
        Get
            Return ResourceManager.GetString("txtClassification", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClear() As String
        Get
            Return ResourceManager.GetString("txtClear", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClearAlignments() As String
        Get
            Return ResourceManager.GetString("txtClearAlignments", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClearAlignmentsHint() As String
        Get
            Return ResourceManager.GetString("txtClearAlignmentsHint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClearCMM() As String
        Get
            Return ResourceManager.GetString("txtClearCMM", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClearUpperRightAlignmentPt() As String
        Get
            Return ResourceManager.GetString("txtClearUpperRightAlignmentPt", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClient() As String
        Get
            Return ResourceManager.GetString("txtClient", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClockwise() As String
        Get
            Return ResourceManager.GetString("txtClockwise", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCloseProject() As String
        Get
            Return ResourceManager.GetString("txtCloseProject", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtClosestSheetSize() As String
        Get
            Return ResourceManager.GetString("txtClosestSheetSize", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCloseTemplate() As String
        Get
            Return ResourceManager.GetString("txtCloseTemplate", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCloseWhenFinished() As String
        Get
            Return ResourceManager.GetString("txtCloseWhenFinished", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCMMModule() As String
        Get
            Return ResourceManager.GetString("txtCMMModule", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCMMXpertSerialNumber() As String
        Get
            Return ResourceManager.GetString("txtCMMXpertSerialNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCode() As String
        Get
            Return ResourceManager.GetString("txtCode", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCollapsibleMenus() As String
        Get
            Return ResourceManager.GetString("txtCollapsibleMenus", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtColor() As String
        Get
            Return ResourceManager.GetString("txtColor", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtColorSettings() As String
        Get
            Return ResourceManager.GetString("txtColorSettings", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtColumn() As String
        Get
            Return ResourceManager.GetString("txtColumn", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtColumnName() As String
        Get
            Return ResourceManager.GetString("txtColumnName", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtColumns() As String
        Get
            Return ResourceManager.GetString("txtColumns", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtColumns1to26() As String
        Get
            Return ResourceManager.GetString("txtColumns1to26", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtComments() As String
        Get
            Return ResourceManager.GetString("txtComments", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCommonCharacters() As String
        Get
            Return ResourceManager.GetString("txtCommonCharacters", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCommonTasks() As String
        Get
            Return ResourceManager.GetString("txtCommonTasks", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCompany() As String
        Get
            Return ResourceManager.GetString("txtCompany", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCompare() As String
        Get
            Return ResourceManager.GetString("txtCompare", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtComparisonDrawing() As String
        Get
            Return ResourceManager.GetString("txtComparisonDrawing", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtComplete() As String
        Get
            Return ResourceManager.GetString("txtComplete", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtConcentricity() As String
        Get
            Return ResourceManager.GetString("txtConcentricity", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtConcurrentLicense() As String
        Get
            Return ResourceManager.GetString("txtConcurrentLicense", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtConcurrentLicenseSettings() As String
        Get
            Return ResourceManager.GetString("txtConcurrentLicenseSettings", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtConfiguration() As String
        Get
            Return ResourceManager.GetString("txtConfiguration", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtConfigurePrint() As String
        Get
            Return ResourceManager.GetString("txtConfigurePrint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtConflicting() As String
        Get
            Return ResourceManager.GetString("txtConflicting", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtContactus() As String
        Get
            Return ResourceManager.GetString("txtContactus", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtContactusInfo() As String
        Get
            Return ResourceManager.GetString("txtContactusInfo", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtContinue() As String
        Get
            Return ResourceManager.GetString("txtContinue", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtContrast1low4high() As String
        Get
            Return ResourceManager.GetString("txtContrast1low4high", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtControls() As String
        Get
            Return ResourceManager.GetString("txtControls", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCopy() As String
        Get
            Return ResourceManager.GetString("txtCopy", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCopyToClipboard() As String
        Get
            Return ResourceManager.GetString("txtCopyToClipboard", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCopyXTimes() As String
        Get
            Return ResourceManager.GetString("txtCopyXTimes", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCounterboreTTip() As String
        Get
            Return ResourceManager.GetString("txtCounterboreTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCounterClockwise() As String
        Get
            Return ResourceManager.GetString("txtCounterClockwise", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCountersinkTTip() As String
        Get
            Return ResourceManager.GetString("txtCountersinkTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCreateCMMMachine() As String
        Get
            Return ResourceManager.GetString("txtCreateCMMMachine", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCreatedBy() As String
        Get
            Return ResourceManager.GetString("txtCreatedBy", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCreateForEachInstance() As String
        Get
            Return ResourceManager.GetString("txtCreateForEachInstance", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCreateNewTemplate() As String
        Get
            Return ResourceManager.GetString("txtCreateNewTemplate", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCreateSheet() As String
        Get
            Return ResourceManager.GetString("txtCreateSheet", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCreationTime() As String
        Get
            Return ResourceManager.GetString("txtCreationTime", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCredentials() As String
        Get
            Return ResourceManager.GetString("txtCredentials", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCriteria() As String
        Get
            Return ResourceManager.GetString("txtCriteria", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCritical() As String
        Get
            Return ResourceManager.GetString("txtCritical", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCrop() As String
        Get
            Return ResourceManager.GetString("txtCrop", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCropTTip() As String
        Get
            Return ResourceManager.GetString("txtCropTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCurrentNote() As String
        Get
            Return ResourceManager.GetString("txtCurrentNote", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCurrentNoteTTip() As String
        Get
            Return ResourceManager.GetString("txtCurrentNoteTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCurrentPage() As String
        Get
            Return ResourceManager.GetString("txtCurrentPage", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustom() As String
        Get
            Return ResourceManager.GetString("txtCustom", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustom1() As String
        Get
            Return ResourceManager.GetString("txtCustom1", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustom2() As String
        Get
            Return ResourceManager.GetString("txtCustom2", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustom3() As String
        Get
            Return ResourceManager.GetString("txtCustom3", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustom4() As String
        Get
            Return ResourceManager.GetString("txtCustom4", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomBalloonSize() As String
        Get
            Return ResourceManager.GetString("txtCustomBalloonSize", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomDrawingSize() As String
        Get
            Return ResourceManager.GetString("txtCustomDrawingSize", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomer() As String
        Get
            Return ResourceManager.GetString("txtCustomer", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomerApproval() As String
        Get
            Return ResourceManager.GetString("txtCustomerApproval", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomerApprovalVerification() As String
        Get
            Return ResourceManager.GetString("txtCustomerApprovalVerification", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomerNumber() As String
        Get
            Return ResourceManager.GetString("txtCustomerNumber", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomerRequirement() As String
        Get
            Return ResourceManager.GetString("txtCustomerRequirement", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomField() As String
        Get
            Return ResourceManager.GetString("txtCustomField", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomFieldMapping() As String
        Get
            Return ResourceManager.GetString("txtCustomFieldMapping", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomFieldName() As String
        Get
            Return ResourceManager.GetString("txtCustomFieldName", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomFontSizeUnits() As String
        Get
            Return ResourceManager.GetString("txtCustomFontSizeUnits", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomProperties() As String
        Get
            Return ResourceManager.GetString("txtCustomProperties", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomSubtypeUnits() As String
        Get
            Return ResourceManager.GetString("txtCustomSubtypeUnits", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCustomSymbols() As String
        Get
            Return ResourceManager.GetString("txtCustomSymbols", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCut() As String
        Get
            Return ResourceManager.GetString("txtCut", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCutoff() As String
        Get
            Return ResourceManager.GetString("txtCutoff", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCutSelectedCharacteristics() As String
        Get
            Return ResourceManager.GetString("txtCutSelectedCharacteristics", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtCylindricity() As String
        Get
            Return ResourceManager.GetString("txtCylindricity", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDatabase() As String
        Get
            Return ResourceManager.GetString("txtDatabase", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDate() As String
        Get
            Return ResourceManager.GetString("txtDate", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDateCompleted() As String
        Get
            Return ResourceManager.GetString("txtDateCompleted", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDateCreated() As String
        Get
            Return ResourceManager.GetString("txtDateCreated", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeactivate() As String
        Get
            Return ResourceManager.GetString("txtDeactivate", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDecimal() As String
        Get
            Return ResourceManager.GetString("txtDecimal", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDecimalSeparator() As String
        Get
            Return ResourceManager.GetString("txtDecimalSeparator", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeclineEULA() As String
        Get
            Return ResourceManager.GetString("txtDeclineEULA", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefault() As String
        Get
            Return ResourceManager.GetString("txtDefault", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultAngularUnit() As String
        Get
            Return ResourceManager.GetString("txtDefaultAngularUnit", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultClassification() As String
        Get
            Return ResourceManager.GetString("txtDefaultClassification", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultExcelPrefix() As String
        Get
            Return ResourceManager.GetString("txtDefaultExcelPrefix", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultLengthUnit() As String
        Get
            Return ResourceManager.GetString("txtDefaultLengthUnit", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultPDFPrefix() As String
        Get
            Return ResourceManager.GetString("txtDefaultPDFPrefix", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultTolerances() As String
        Get
            Return ResourceManager.GetString("txtDefaultTolerances", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefaultUnits() As String
        Get
            Return ResourceManager.GetString("txtDefaultUnits", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefGtolUnits() As String
        Get
            Return ResourceManager.GetString("txtDefGtolUnits", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefineOrigins() As String
        Get
            Return ResourceManager.GetString("txtDefineOrigins", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDefineOriginsHint() As String
        Get
            Return ResourceManager.GetString("txtDefineOriginsHint", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDegMin() As String
        Get
            Return ResourceManager.GetString("txtDegMin", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDegMinSec() As String
        Get
            Return ResourceManager.GetString("txtDegMinSec", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDegrees() As String
        Get
            Return ResourceManager.GetString("txtDegrees", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDegreesFmt() As String
        Get
            Return ResourceManager.GetString("txtDegreesFmt", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDegreeTTip() As String
        Get
            Return ResourceManager.GetString("txtDegreeTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDelete() As String
        Get
            Return ResourceManager.GetString("txtDelete", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeleteBalloon() As String
        Get
            Return ResourceManager.GetString("txtDeleteBalloon", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeleteBalloonAndChar() As String
        Get
            Return ResourceManager.GetString("txtDeleteBalloonAndChar", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeleteColumn() As String
        Get
            Return ResourceManager.GetString("txtDeleteColumn", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeleteRow() As String
        Get
            Return ResourceManager.GetString("txtDeleteRow", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDensity() As String
        Get
            Return ResourceManager.GetString("txtDensity", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDepthTTip() As String
        Get
            Return ResourceManager.GetString("txtDepthTTip", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeselectForExport() As String
        Get
            Return ResourceManager.GetString("txtDeselectForExport", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property txtDeserializationError() As String
        Get
            Return ResourceManager.GetString("txtDeserializationError", resourceCulture)
        End Get
    End Property
    
End Module
End Namespace
