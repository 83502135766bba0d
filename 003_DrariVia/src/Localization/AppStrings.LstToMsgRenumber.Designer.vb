Namespace Localization

    Partial Friend Module AppStrings

        Friend ReadOnly Property lstBoxWeldSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("lstBoxWeldSymbolsTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property measFailStr() As String
            Get
                Return ResourceManager.GetString("measFailStr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property measMrgPassStr() As String
            Get
                Return ResourceManager.GetString("measMrgPassStr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property measPassStr() As String
            Get
                Return ResourceManager.GetString("measPassStr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg32BitWarning() As String
            Get
                Return ResourceManager.GetString("msg32BitWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAbout() As String
            Get
                Return ResourceManager.GetString("msgAbout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAddOrOverwriteBOMTable() As String
            Get
                Return ResourceManager.GetString("msgAddOrOverwriteBOMTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAmpLessGreaterEntered() As String
            Get
                Return ResourceManager.GetString("msgAmpLessGreaterEntered", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgApplySettingsFirst() As String
            Get
                Return ResourceManager.GetString("msgApplySettingsFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgArasBadRevisionLetter() As String
            Get
                Return ResourceManager.GetString("msgArasBadRevisionLetter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgArasItemProcessed() As String
            Get
                Return ResourceManager.GetString("msgArasItemProcessed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgArasNoPartNumber() As String
            Get
                Return ResourceManager.GetString("msgArasNoPartNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgArasResult() As String
            Get
                Return ResourceManager.GetString("msgArasResult", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgArasViewPart() As String
            Get
                Return ResourceManager.GetString("msgArasViewPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAreYouSureToDelete() As String
            Get
                Return ResourceManager.GetString("msgAreYouSureToDelete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAreYouSureToReload() As String
            Get
                Return ResourceManager.GetString("msgAreYouSureToReload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskBypassCompare() As String
            Get
                Return ResourceManager.GetString("msgAskBypassCompare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskClearCMMResults() As String
            Get
                Return ResourceManager.GetString("msgAskClearCMMResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskClearExistingResults() As String
            Get
                Return ResourceManager.GetString("msgAskClearExistingResults", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToContinueUpload() As String
            Get
                Return ResourceManager.GetString("msgAskToContinueUpload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToInstallFonts() As String
            Get
                Return ResourceManager.GetString("msgAskToInstallFonts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToProceedWithoutSavingCompare() As String
            Get
                Return ResourceManager.GetString("msgAskToProceedWithoutSavingCompare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToProvideNodeLockedKey() As String
            Get
                Return ResourceManager.GetString("msgAskToProvideNodeLockedKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToRemoveCharacteristics() As String
            Get
                Return ResourceManager.GetString("msgAskToRemoveCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToRemoveTemplate() As String
            Get
                Return ResourceManager.GetString("msgAskToRemoveTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToRenumberRows() As String
            Get
                Return ResourceManager.GetString("msgAskToRenumberRows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToSave() As String
            Get
                Return ResourceManager.GetString("msgAskToSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAskToUpgradeGDTFont() As String
            Get
                Return ResourceManager.GetString("msgAskToUpgradeGDTFont", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgAutoExtract() As String
            Get
                Return ResourceManager.GetString("msgAutoExtract", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgBalloon() As String
            Get
                Return ResourceManager.GetString("msgBalloon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgBalloonNotFound() As String
            Get
                Return ResourceManager.GetString("msgBalloonNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgBtmLeftAlignmentForCompare() As String
            Get
                Return ResourceManager.GetString("msgBtmLeftAlignmentForCompare", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgBtmLeftAlignmentForOriginal() As String
            Get
                Return ResourceManager.GetString("msgBtmLeftAlignmentForOriginal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCannotOpenFieldLengthsFile() As String
            Get
                Return ResourceManager.GetString("msgCannotOpenFieldLengthsFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCannotSaveComparison() As String
            Get
                Return ResourceManager.GetString("msgCannotSaveComparison", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCantFindServer() As String
            Get
                Return ResourceManager.GetString("msgCantFindServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCantOpenProjectInXML() As String
            Get
                Return ResourceManager.GetString("msgCantOpenProjectInXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgChangeBalloonColor() As String
            Get
                Return ResourceManager.GetString("msgChangeBalloonColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgChangeBalloonSize() As String
            Get
                Return ResourceManager.GetString("msgChangeBalloonSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgChangeFontWarning() As String
            Get
                Return ResourceManager.GetString("msgChangeFontWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgClearCMMMappings() As String
            Get
                Return ResourceManager.GetString("msgClearCMMMappings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgClearColumnSorting() As String
            Get
                Return ResourceManager.GetString("msgClearColumnSorting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgClearExistingProject() As String
            Get
                Return ResourceManager.GetString("msgClearExistingProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCMMFileLoadFailure() As String
            Get
                Return ResourceManager.GetString("msgCMMFileLoadFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCommonNodeParentNotFound() As String
            Get
                Return ResourceManager.GetString("msgCommonNodeParentNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCompareDrawing() As String
            Get
                Return ResourceManager.GetString("msgCompareDrawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgComparisonError() As String
            Get
                Return ResourceManager.GetString("msgComparisonError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgComparisonResultLocationEmpty() As String
            Get
                Return ResourceManager.GetString("msgComparisonResultLocationEmpty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgComparisonTargetMissing() As String
            Get
                Return ResourceManager.GetString("msgComparisonTargetMissing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgComparisonViewNotActive() As String
            Get
                Return ResourceManager.GetString("msgComparisonViewNotActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgConfirmUndo() As String
            Get
                Return ResourceManager.GetString("msgConfirmUndo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgContactTechnicalSupportFmt() As String
            Get
                Return ResourceManager.GetString("msgContactTechnicalSupportFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCouldNotLocateDrawingFmt() As String
            Get
                Return ResourceManager.GetString("msgCouldNotLocateDrawingFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCouldNotObtainImageFile() As String
            Get
                Return ResourceManager.GetString("msgCouldNotObtainImageFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCreatingSheet() As String
            Get
                Return ResourceManager.GetString("msgCreatingSheet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCreatingXML() As String
            Get
                Return ResourceManager.GetString("msgCreatingXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgCSVFilesOnly() As String
            Get
                Return ResourceManager.GetString("msgCSVFilesOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDanglingAnnotation() As String
            Get
                Return ResourceManager.GetString("msgDanglingAnnotation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDashInPartNumberNotAllowed() As String
            Get
                Return ResourceManager.GetString("msgDashInPartNumberNotAllowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDeleteMeasurementColumn() As String
            Get
                Return ResourceManager.GetString("msgDeleteMeasurementColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDifferentRotationsDetected() As String
            Get
                Return ResourceManager.GetString("msgDifferentRotationsDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDirectoryMissing() As String
            Get
                Return ResourceManager.GetString("msgDirectoryMissing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDisabledWhenDrwOpen() As String
            Get
                Return ResourceManager.GetString("msgDisabledWhenDrwOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDiskCaching() As String
            Get
                Return ResourceManager.GetString("msgDiskCaching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDisplayColor() As String
            Get
                Return ResourceManager.GetString("msgDisplayColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDoYouWantContinue() As String
            Get
                Return ResourceManager.GetString("msgDoYouWantContinue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDoYouWantToSave() As String
            Get
                Return ResourceManager.GetString("msgDoYouWantToSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgDoYouWantToSave1() As String
            Get
                Return ResourceManager.GetString("msgDoYouWantToSave1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgEmptyEntryNotAllowed() As String
            Get
                Return ResourceManager.GetString("msgEmptyEntryNotAllowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgEmptyValidNotAllowed() As String
            Get
                Return ResourceManager.GetString("msgEmptyValidNotAllowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgEnterANumber() As String
            Get
                Return ResourceManager.GetString("msgEnterANumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgError() As String
            Get
                Return ResourceManager.GetString("msgError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgErrorBallooning() As String
            Get
                Return ResourceManager.GetString("msgErrorBallooning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgErrorExporting() As String
            Get
                Return ResourceManager.GetString("msgErrorExporting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgErrorInspectionMethodsPopulate() As String
            Get
                Return ResourceManager.GetString("msgErrorInspectionMethodsPopulate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgErrorProcessingCharacteristic() As String
            Get
                Return ResourceManager.GetString("msgErrorProcessingCharacteristic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgExcelFileNameBusy() As String
            Get
                Return ResourceManager.GetString("msgExcelFileNameBusy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgExcelNoStart() As String
            Get
                Return ResourceManager.GetString("msgExcelNoStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgExportSettings() As String
            Get
                Return ResourceManager.GetString("msgExportSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToActivate() As String
            Get
                Return ResourceManager.GetString("msgFailedToActivate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToComplete() As String
            Get
                Return ResourceManager.GetString("msgFailedToComplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToCreatePDFFile() As String
            Get
                Return ResourceManager.GetString("msgFailedToCreatePDFFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToFinishTemplateEditorOperation() As String
            Get
                Return ResourceManager.GetString("msgFailedToFinishTemplateEditorOperation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToInsert() As String
            Get
                Return ResourceManager.GetString("msgFailedToInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToLoadInspectionProject() As String
            Get
                Return ResourceManager.GetString("msgFailedToLoadInspectionProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToLoadTemplate() As String
            Get
                Return ResourceManager.GetString("msgFailedToLoadTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToLocateFileFmt() As String
            Get
                Return ResourceManager.GetString("msgFailedToLocateFileFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToOpenFile() As String
            Get
                Return ResourceManager.GetString("msgFailedToOpenFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFailedToReleaseLicense() As String
            Get
                Return ResourceManager.GetString("msgFailedToReleaseLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFileCorruptedOrNotFoundInPath() As String
            Get
                Return ResourceManager.GetString("msgFileCorruptedOrNotFoundInPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFileMismatch() As String
            Get
                Return ResourceManager.GetString("msgFileMismatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFileNotFound() As String
            Get
                Return ResourceManager.GetString("msgFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFileNotFoundInPath() As String
            Get
                Return ResourceManager.GetString("msgFileNotFoundInPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFileNotFoundLookAgain() As String
            Get
                Return ResourceManager.GetString("msgFileNotFoundLookAgain", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFileTooLargeForUpload() As String
            Get
                Return ResourceManager.GetString("msgFileTooLargeForUpload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFontInstallationFailed() As String
            Get
                Return ResourceManager.GetString("msgFontInstallationFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFrozenColumn() As String
            Get
                Return ResourceManager.GetString("msgFrozenColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgGDTFontOutOfDateWarning() As String
            Get
                Return ResourceManager.GetString("msgGDTFontOutOfDateWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgGDTFontSupportNotOn() As String
            Get
                Return ResourceManager.GetString("msgGDTFontSupportNotOn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgGeneratingCaptures() As String
            Get
                Return ResourceManager.GetString("msgGeneratingCaptures", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgGeneratingPDFs() As String
            Get
                Return ResourceManager.GetString("msgGeneratingPDFs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgGeneratingRequiredPDFFile() As String
            Get
                Return ResourceManager.GetString("msgGeneratingRequiredPDFFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgGeneratingRequiredXMLFile() As String
            Get
                Return ResourceManager.GetString("msgGeneratingRequiredXMLFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgImagingError() As String
            Get
                Return ResourceManager.GetString("msgImagingError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgImportNewDefaultSettings() As String
            Get
                Return ResourceManager.GetString("msgImportNewDefaultSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgImportSettingsWarning() As String
            Get
                Return ResourceManager.GetString("msgImportSettingsWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgImportVendors() As String
            Get
                Return ResourceManager.GetString("msgImportVendors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgIncludePDF() As String
            Get
                Return ResourceManager.GetString("msgIncludePDF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgIncompleteCharacteristics() As String
            Get
                Return ResourceManager.GetString("msgIncompleteCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgIncorrectFormatXML() As String
            Get
                Return ResourceManager.GetString("msgIncorrectFormatXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInitFailure() As String
            Get
                Return ResourceManager.GetString("msgInitFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInproperlyScaledDrawingDetected() As String
            Get
                Return ResourceManager.GetString("msgInproperlyScaledDrawingDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInsufficientPrivelegesXML() As String
            Get
                Return ResourceManager.GetString("msgInsufficientPrivelegesXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgIntegerParseFailure() As String
            Get
                Return ResourceManager.GetString("msgIntegerParseFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidArgument() As String
            Get
                Return ResourceManager.GetString("msgInvalidArgument", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidArgumentNumber() As String
            Get
                Return ResourceManager.GetString("msgInvalidArgumentNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidCopy() As String
            Get
                Return ResourceManager.GetString("msgInvalidCopy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidGroupNumber() As String
            Get
                Return ResourceManager.GetString("msgInvalidGroupNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidInsertion() As String
            Get
                Return ResourceManager.GetString("msgInvalidInsertion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidLicense() As String
            Get
                Return ResourceManager.GetString("msgInvalidLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidLocation() As String
            Get
                Return ResourceManager.GetString("msgInvalidLocation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidNumber() As String
            Get
                Return ResourceManager.GetString("msgInvalidNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgInvalidZoomRange() As String
            Get
                Return ResourceManager.GetString("msgInvalidZoomRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgIOErrorXML() As String
            Get
                Return ResourceManager.GetString("msgIOErrorXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultCheckoutTooLong() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultCheckoutTooLong", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultEntitlementNotFound() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultEntitlementNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultException() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultException", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultExpiredEntitlement() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultExpiredEntitlement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultExpiredTrial() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultExpiredTrial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultFailure() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultMachineNotFound() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultMachineNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultNoAvailableLicenses() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultNoAvailableLicenses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultTamperedLicense() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultTamperedLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCheckingResultUnknownResponse() As String
            Get
                Return ResourceManager.GetString("msgLicenseCheckingResultUnknownResponse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseCommunicationError() As String
            Get
                Return ResourceManager.GetString("msgLicenseCommunicationError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseFailure() As String
            Get
                Return ResourceManager.GetString("msgLicenseFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseFailureWithServer() As String
            Get
                Return ResourceManager.GetString("msgLicenseFailureWithServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicensesAlreadyUsed() As String
            Get
                Return ResourceManager.GetString("msgLicensesAlreadyUsed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseSuccess() As String
            Get
                Return ResourceManager.GetString("msgLicenseSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLicenseWithSpecificAddOnNotAvailable() As String
            Get
                Return ResourceManager.GetString("msgLicenseWithSpecificAddOnNotAvailable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLinkNewCaptureRegion() As String
            Get
                Return ResourceManager.GetString("msgLinkNewCaptureRegion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLinkToProperty() As String
            Get
                Return ResourceManager.GetString("msgLinkToProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLoadControlFailure() As String
            Get
                Return ResourceManager.GetString("msgLoadControlFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLockedLayerExists() As String
            Get
                Return ResourceManager.GetString("msgLockedLayerExists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLogFileLocked() As String
            Get
                Return ResourceManager.GetString("msgLogFileLocked", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLoggingOutOfAras() As String
            Get
                Return ResourceManager.GetString("msgLoggingOutOfAras", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLogginInToAras() As String
            Get
                Return ResourceManager.GetString("msgLogginInToAras", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLoginFailed() As String
            Get
                Return ResourceManager.GetString("msgLoginFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLowMemoryWarning() As String
            Get
                Return ResourceManager.GetString("msgLowMemoryWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMissingExcelExportApp() As String
            Get
                Return ResourceManager.GetString("msgMissingExcelExportApp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMissingInfo() As String
            Get
                Return ResourceManager.GetString("msgMissingInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMissingSheet() As String
            Get
                Return ResourceManager.GetString("msgMissingSheet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMissingTemplate() As String
            Get
                Return ResourceManager.GetString("msgMissingTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMissingView() As String
            Get
                Return ResourceManager.GetString("msgMissingView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMixingGroupedAndUngrouped() As String
            Get
                Return ResourceManager.GetString("msgMixingGroupedAndUngrouped", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMultipleUngroupingsNotSupported() As String
            Get
                Return ResourceManager.GetString("msgMultipleUngroupingsNotSupported", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMustBeNumeric() As String
            Get
                Return ResourceManager.GetString("msgMustBeNumeric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMustSelectAsGroup() As String
            Get
                Return ResourceManager.GetString("msgMustSelectAsGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgMustUngroupAlreadyGroupedItems() As String
            Get
                Return ResourceManager.GetString("msgMustUngroupAlreadyGroupedItems", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNeedsMeasurementXpert() As String
            Get
                Return ResourceManager.GetString("msgNeedsMeasurementXpert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNewFieldEntryTitle() As String
            Get
                Return ResourceManager.GetString("msgNewFieldEntryTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNewNote() As String
            Get
                Return ResourceManager.GetString("msgNewNote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoActiveTemplate() As String
            Get
                Return ResourceManager.GetString("msgNoActiveTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoCharacteristicsFound() As String
            Get
                Return ResourceManager.GetString("msgNoCharacteristicsFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoCurrentCapture() As String
            Get
                Return ResourceManager.GetString("msgNoCurrentCapture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoDrawing() As String
            Get
                Return ResourceManager.GetString("msgNoDrawing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoExcelApp() As String
            Get
                Return ResourceManager.GetString("msgNoExcelApp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoExcelTemplateDuringExportFmt() As String
            Get
                Return ResourceManager.GetString("msgNoExcelTemplateDuringExportFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoExtraction() As String
            Get
                Return ResourceManager.GetString("msgNoExtraction", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoHelpFile() As String
            Get
                Return ResourceManager.GetString("msgNoHelpFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoInspectionBalloonsFound() As String
            Get
                Return ResourceManager.GetString("msgNoInspectionBalloonsFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNonSequentialUnsupported() As String
            Get
                Return ResourceManager.GetString("msgNonSequentialUnsupported", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNonUniqueCharNumber() As String
            Get
                Return ResourceManager.GetString("msgNonUniqueCharNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNonUniqueNumber() As String
            Get
                Return ResourceManager.GetString("msgNonUniqueNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoRowSelected() As String
            Get
                Return ResourceManager.GetString("msgNoRowSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoSaveInvalidLicense() As String
            Get
                Return ResourceManager.GetString("msgNoSaveInvalidLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoteExplosionFailed() As String
            Get
                Return ResourceManager.GetString("msgNoteExplosionFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoTemplateEditor() As String
            Get
                Return ResourceManager.GetString("msgNoTemplateEditor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoValueSpecifiedInRow() As String
            Get
                Return ResourceManager.GetString("msgNoValueSpecifiedInRow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNullValuePassedIn() As String
            Get
                Return ResourceManager.GetString("msgNullValuePassedIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNumberOfHoursToCheckOutLicense() As String
            Get
                Return ResourceManager.GetString("msgNumberOfHoursToCheckOutLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNumberOutofRange() As String
            Get
                Return ResourceManager.GetString("msgNumberOutofRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNumTimesMustBeGreaterZero() As String
            Get
                Return ResourceManager.GetString("msgNumTimesMustBeGreaterZero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOCRFailure() As String
            Get
                Return ResourceManager.GetString("msgOCRFailure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOCRLicenseInvalid() As String
            Get
                Return ResourceManager.GetString("msgOCRLicenseInvalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOCRLicenseInvalidShort() As String
            Get
                Return ResourceManager.GetString("msgOCRLicenseInvalidShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOKToClose() As String
            Get
                Return ResourceManager.GetString("msgOKToClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOldLicenseVersion() As String
            Get
                Return ResourceManager.GetString("msgOldLicenseVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOnlyOneRowSelectedAllowed() As String
            Get
                Return ResourceManager.GetString("msgOnlyOneRowSelectedAllowed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOpenReadOnlyProject() As String
            Get
                Return ResourceManager.GetString("msgOpenReadOnlyProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOperationAborted() As String
            Get
                Return ResourceManager.GetString("msgOperationAborted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOutOfSync() As String
            Get
                Return ResourceManager.GetString("msgOutOfSync", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgOverwriteResultsAssignment() As String
            Get
                Return ResourceManager.GetString("msgOverwriteResultsAssignment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgPDFAlreadyBallooned() As String
            Get
                Return ResourceManager.GetString("msgPDFAlreadyBallooned", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgProgramAlreadyRunning() As String
            Get
                Return ResourceManager.GetString("msgProgramAlreadyRunning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgProjectNameMismatch() As String
            Get
                Return ResourceManager.GetString("msgProjectNameMismatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgProjectTooLargeForUpload() As String
            Get
                Return ResourceManager.GetString("msgProjectTooLargeForUpload", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgProjectWillBeConverted() As String
            Get
                Return ResourceManager.GetString("msgProjectWillBeConverted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgQuantityMoreThanOne() As String
            Get
                Return ResourceManager.GetString("msgQuantityMoreThanOne", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgReadOnlyTemplate() As String
            Get
                Return ResourceManager.GetString("msgReadOnlyTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRecovery() As String
            Get
                Return ResourceManager.GetString("msgRecovery", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgReloadData() As String
            Get
                Return ResourceManager.GetString("msgReloadData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRemoveCharacteristicsOnReplace() As String
            Get
                Return ResourceManager.GetString("msgRemoveCharacteristicsOnReplace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRemoveCMMFile() As String
            Get
                Return ResourceManager.GetString("msgRemoveCMMFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRemoveDrawingConfirm() As String
            Get
                Return ResourceManager.GetString("msgRemoveDrawingConfirm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRemoveFieldValueFmt() As String
            Get
                Return ResourceManager.GetString("msgRemoveFieldValueFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRenumberCharacteristics() As String
            Get
                Return ResourceManager.GetString("msgRenumberCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgRenumberRemaining() As String
            Get
                Return ResourceManager.GetString("msgRenumberRemaining", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
