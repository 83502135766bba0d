Option Strict On
Option Explicit On

Namespace Localization
Partial Friend Module AppStrings
	
	Friend ReadOnly Property txtNoteColor() As String
		Get
			Return ResourceManager.GetString("txtNoteColor", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNoteCriteriaTTip() As String
		Get
			Return ResourceManager.GetString("txtNoteCriteriaTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNoTemplateSelected() As String
		Get
			Return ResourceManager.GetString("txtNoTemplateSelected", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNotes() As String
		Get
			Return ResourceManager.GetString("txtNotes", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNotesTextSource() As String
		Get
			Return ResourceManager.GetString("txtNotesTextSource", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNoteTextSize() As String
		Get
			Return ResourceManager.GetString("txtNoteTextSize", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNoteXOffsetTTip() As String
		Get
			Return ResourceManager.GetString("txtNoteXOffsetTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNoteYOffsetTTip() As String
		Get
			Return ResourceManager.GetString("txtNoteYOffsetTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNumber() As String
		Get
			Return ResourceManager.GetString("txtNumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtNumbers() As String
		Get
			Return ResourceManager.GetString("txtNumbers", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOccurrences() As String
		Get
			Return ResourceManager.GetString("txtOccurrences", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOCRCustomDictionary() As String
		Get
			Return ResourceManager.GetString("txtOCRCustomDictionary", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOCRDictionaryFont() As String
		Get
			Return ResourceManager.GetString("txtOCRDictionaryFont", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOCREditor() As String
		Get
			Return ResourceManager.GetString("txtOCREditor", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOCRFontTTip() As String
		Get
			Return ResourceManager.GetString("txtOCRFontTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOCRResultsNote() As String
		Get
			Return ResourceManager.GetString("txtOCRResultsNote", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOf() As String
		Get
			Return ResourceManager.GetString("txtOf", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOff() As String
		Get
			Return ResourceManager.GetString("txtOff", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOffsets() As String
		Get
			Return ResourceManager.GetString("txtOffsets", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOK() As String
		Get
			Return ResourceManager.GetString("txtOK", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOn() As String
		Get
			Return ResourceManager.GetString("txtOn", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOnDemandSerialNumberOrEmail() As String
		Get
			Return ResourceManager.GetString("txtOnDemandSerialNumberOrEmail", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOne() As String
		Get
			Return ResourceManager.GetString("txtOne", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOnlineResources() As String
		Get
			Return ResourceManager.GetString("txtOnlineResources", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOnlineVideos() As String
		Get
			Return ResourceManager.GetString("txtOnlineVideos", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOnMouseClick() As String
		Get
			Return ResourceManager.GetString("txtOnMouseClick", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOnOff() As String
		Get
			Return ResourceManager.GetString("txtOnOff", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpacity() As String
		Get
			Return ResourceManager.GetString("txtOpacity", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpacityValidation() As String
		Get
			Return ResourceManager.GetString("txtOpacityValidation", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpenDrawing() As String
		Get
			Return ResourceManager.GetString("txtOpenDrawing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpenDrawingForComparison() As String
		Get
			Return ResourceManager.GetString("txtOpenDrawingForComparison", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpenProject() As String
		Get
			Return ResourceManager.GetString("txtOpenProject", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpenProjectDesc() As String
		Get
			Return ResourceManager.GetString("txtOpenProjectDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOperation() As String
		Get
			Return ResourceManager.GetString("txtOperation", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOperations() As String
		Get
			Return ResourceManager.GetString("txtOperations", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOpticalCharacterRecognition() As String
		Get
			Return ResourceManager.GetString("txtOpticalCharacterRecognition", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOptions() As String
		Get
			Return ResourceManager.GetString("txtOptions", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOptionsImportExport() As String
		Get
			Return ResourceManager.GetString("txtOptionsImportExport", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOrganizationName() As String
		Get
			Return ResourceManager.GetString("txtOrganizationName", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOrientation() As String
		Get
			Return ResourceManager.GetString("txtOrientation", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOrientationTTip() As String
		Get
			Return ResourceManager.GetString("txtOrientationTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOriginalDrawing() As String
		Get
			Return ResourceManager.GetString("txtOriginalDrawing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOriginalNoteTTip() As String
		Get
			Return ResourceManager.GetString("txtOriginalNoteTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOther() As String
		Get
			Return ResourceManager.GetString("txtOther", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOtherRoughValues() As String
		Get
			Return ResourceManager.GetString("txtOtherRoughValues", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOtherSide() As String
		Get
			Return ResourceManager.GetString("txtOtherSide", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOverriddenValue() As String
		Get
			Return ResourceManager.GetString("txtOverriddenValue", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOverwriteFAI() As String
		Get
			Return ResourceManager.GetString("txtOverwriteFAI", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtOwner() As String
		Get
			Return ResourceManager.GetString("txtOwner", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPages() As String
		Get
			Return ResourceManager.GetString("txtPages", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPageSize() As String
		Get
			Return ResourceManager.GetString("txtPageSize", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPan() As String
		Get
			Return ResourceManager.GetString("txtPan", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPanHint() As String
		Get
			Return ResourceManager.GetString("txtPanHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtParallelism() As String
		Get
			Return ResourceManager.GetString("txtParallelism", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartDetails() As String
		Get
			Return ResourceManager.GetString("txtPartDetails", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartialFAI() As String
		Get
			Return ResourceManager.GetString("txtPartialFAI", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartName() As String
		Get
			Return ResourceManager.GetString("txtPartName", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartNumber() As String
		Get
			Return ResourceManager.GetString("txtPartNumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartNumberDashRev() As String
		Get
			Return ResourceManager.GetString("txtPartNumberDashRev", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartRevision() As String
		Get
			Return ResourceManager.GetString("txtPartRevision", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPartSerialNumber() As String
		Get
			Return ResourceManager.GetString("txtPartSerialNumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPass() As String
		Get
			Return ResourceManager.GetString("txtPass", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPassword() As String
		Get
			Return ResourceManager.GetString("txtPassword", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasswordInvalid() As String
		Get
			Return ResourceManager.GetString("txtPasswordInvalid", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasswordPrompt() As String
		Get
			Return ResourceManager.GetString("txtPasswordPrompt", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPassZonePercentage() As String
		Get
			Return ResourceManager.GetString("txtPassZonePercentage", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPaste() As String
		Get
			Return ResourceManager.GetString("txtPaste", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasteBalloon() As String
		Get
			Return ResourceManager.GetString("txtPasteBalloon", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasteBalloonAndChar() As String
		Get
			Return ResourceManager.GetString("txtPasteBalloonAndChar", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasteP22() As String
		Get
			Return ResourceManager.GetString("txtPasteP22", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasteP22TTip() As String
		Get
			Return ResourceManager.GetString("txtPasteP22TTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasteTTip() As String
		Get
			Return ResourceManager.GetString("txtPasteTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPasteWithoutConverting() As String
		Get
			Return ResourceManager.GetString("txtPasteWithoutConverting", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPath() As String
		Get
			Return ResourceManager.GetString("txtPath", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDF() As String
		Get
			Return ResourceManager.GetString("txtPDF", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFandExcel() As String
		Get
			Return ResourceManager.GetString("txtPDFandExcel", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFandExcelExportHint() As String
		Get
			Return ResourceManager.GetString("txtPDFandExcelExportHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFandXML() As String
		Get
			Return ResourceManager.GetString("txtPDFandXML", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFFileDefaultSuffix() As String
		Get
			Return ResourceManager.GetString("txtPDFFileDefaultSuffix", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFFileExport() As String
		Get
			Return ResourceManager.GetString("txtPDFFileExport", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFFilter() As String
		Get
			Return ResourceManager.GetString("txtPDFFilter", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPDFResolution() As String
		Get
			Return ResourceManager.GetString("txtPDFResolution", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPentagon() As String
		Get
			Return ResourceManager.GetString("txtPentagon", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPerformance() As String
		Get
			Return ResourceManager.GetString("txtPerformance", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPerpendicularity() As String
		Get
			Return ResourceManager.GetString("txtPerpendicularity", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPlacement() As String
		Get
			Return ResourceManager.GetString("txtPlacement", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPlusMinusTTip() As String
		Get
			Return ResourceManager.GetString("txtPlusMinusTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPlusTol() As String
		Get
			Return ResourceManager.GetString("txtPlusTol", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPlusTolDefaultTTip() As String
		Get
			Return ResourceManager.GetString("txtPlusTolDefaultTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPlusTolerance() As String
		Get
			Return ResourceManager.GetString("txtPlusTolerance", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPlusTolShort() As String
		Get
			Return ResourceManager.GetString("txtPlusTolShort", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPoint() As String
		Get
			Return ResourceManager.GetString("txtPoint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPONumber() As String
		Get
			Return ResourceManager.GetString("txtPONumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPort() As String
		Get
			Return ResourceManager.GetString("txtPort", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPortNumber() As String
		Get
			Return ResourceManager.GetString("txtPortNumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPosition() As String
		Get
			Return ResourceManager.GetString("txtPosition", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrecision() As String
		Get
			Return ResourceManager.GetString("txtPrecision", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrefix() As String
		Get
			Return ResourceManager.GetString("txtPrefix", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrevCharacteristic() As String
		Get
			Return ResourceManager.GetString("txtPrevCharacteristic", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPreviewAndPrintDrawing() As String
		Get
			Return ResourceManager.GetString("txtPreviewAndPrintDrawing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrevious() As String
		Get
			Return ResourceManager.GetString("txtPrevious", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPreviousBoxHint() As String
		Get
			Return ResourceManager.GetString("txtPreviousBoxHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrevPageHint() As String
		Get
			Return ResourceManager.GetString("txtPrevPageHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrint() As String
		Get
			Return ResourceManager.GetString("txtPrint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrintComparison() As String
		Get
			Return ResourceManager.GetString("txtPrintComparison", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrintPreview() As String
		Get
			Return ResourceManager.GetString("txtPrintPreview", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPrintPreviewDesc() As String
		Get
			Return ResourceManager.GetString("txtPrintPreviewDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProblemLoadingFile() As String
		Get
			Return ResourceManager.GetString("txtProblemLoadingFile", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProcess() As String
		Get
			Return ResourceManager.GetString("txtProcess", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProcessAllTemplateWorsheetsExporting() As String
		Get
			Return ResourceManager.GetString("txtProcessAllTemplateWorsheetsExporting", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProcessProcess() As String
		Get
			Return ResourceManager.GetString("txtProcessProcess", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProductionMethod() As String
		Get
			Return ResourceManager.GetString("txtProductionMethod", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProductionMethod2() As String
		Get
			Return ResourceManager.GetString("txtProductionMethod2", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProductName() As String
		Get
			Return ResourceManager.GetString("txtProductName", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProfile() As String
		Get
			Return ResourceManager.GetString("txtProfile", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProfileOfLine() As String
		Get
			Return ResourceManager.GetString("txtProfileOfLine", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProfileOfSurface() As String
		Get
			Return ResourceManager.GetString("txtProfileOfSurface", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProject() As String
		Get
			Return ResourceManager.GetString("txtProject", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectOptions() As String
		Get
			Return ResourceManager.GetString("txtProjectOptions", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectProperties() As String
		Get
			Return ResourceManager.GetString("txtProjectProperties", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectProperty() As String
		Get
			Return ResourceManager.GetString("txtProjectProperty", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectSettings() As String
		Get
			Return ResourceManager.GetString("txtProjectSettings", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectTemplate() As String
		Get
			Return ResourceManager.GetString("txtProjectTemplate", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectTemplateFilter() As String
		Get
			Return ResourceManager.GetString("txtProjectTemplateFilter", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectTemplateSelection() As String
		Get
			Return ResourceManager.GetString("txtProjectTemplateSelection", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectTemplatesFolder() As String
		Get
			Return ResourceManager.GetString("txtProjectTemplatesFolder", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProjectTemplateXMLMissing() As String
		Get
			Return ResourceManager.GetString("txtProjectTemplateXMLMissing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPromptforPDFfilename() As String
		Get
			Return ResourceManager.GetString("txtPromptforPDFfilename", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProperties() As String
		Get
			Return ResourceManager.GetString("txtProperties", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPropTableExtraction() As String
		Get
			Return ResourceManager.GetString("txtPropTableExtraction", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProvideNonzeroValue() As String
		Get
			Return ResourceManager.GetString("txtProvideNonzeroValue", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProxyEntities() As String
		Get
			Return ResourceManager.GetString("txtProxyEntities", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProxyEntity() As String
		Get
			Return ResourceManager.GetString("txtProxyEntity", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProxyEntityBalloonPosition() As String
		Get
			Return ResourceManager.GetString("txtProxyEntityBalloonPosition", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProxyEntityXOffsetTTip() As String
		Get
			Return ResourceManager.GetString("txtProxyEntityXOffsetTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtProxyEntityYOffsetTTip() As String
		Get
			Return ResourceManager.GetString("txtProxyEntityYOffsetTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublish() As String
		Get
			Return ResourceManager.GetString("txtPublish", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishAll() As String
		Get
			Return ResourceManager.GetString("txtPublishAll", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishFiltered() As String
		Get
			Return ResourceManager.GetString("txtPublishFiltered", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishNetInspectDesc() As String
		Get
			Return ResourceManager.GetString("txtPublishNetInspectDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishQualityXpertDesc() As String
		Get
			Return ResourceManager.GetString("txtPublishQualityXpertDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishToArasDesc() As String
		Get
			Return ResourceManager.GetString("txtPublishToArasDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishToPdfAnsExcelDesc() As String
		Get
			Return ResourceManager.GetString("txtPublishToPdfAnsExcelDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtPublishToXMLDesc() As String
		Get
			Return ResourceManager.GetString("txtPublishToXMLDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQAApproval() As String
		Get
			Return ResourceManager.GetString("txtQAApproval", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQAApprovalDate() As String
		Get
			Return ResourceManager.GetString("txtQAApprovalDate", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQty() As String
		Get
			Return ResourceManager.GetString("txtQty", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQtySplit() As String
		Get
			Return ResourceManager.GetString("txtQtySplit", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQualityXpert() As String
		Get
			Return ResourceManager.GetString("txtQualityXpert", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQualityXpertPublish() As String
		Get
			Return ResourceManager.GetString("txtQualityXpertPublish", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQuantity() As String
		Get
			Return ResourceManager.GetString("txtQuantity", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQuickMeasure() As String
		Get
			Return ResourceManager.GetString("txtQuickMeasure", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQuickPrint() As String
		Get
			Return ResourceManager.GetString("txtQuickPrint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQuickPrintDesc() As String
		Get
			Return ResourceManager.GetString("txtQuickPrintDesc", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtQuickStartTour() As String
		Get
			Return ResourceManager.GetString("txtQuickStartTour", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRadial() As String
		Get
			Return ResourceManager.GetString("txtRadial", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRadians() As String
		Get
			Return ResourceManager.GetString("txtRadians", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRange() As String
		Get
			Return ResourceManager.GetString("txtRange", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReasonForPartialFAI() As String
		Get
			Return ResourceManager.GetString("txtReasonForPartialFAI", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRecaptureCharacteristic() As String
		Get
			Return ResourceManager.GetString("txtRecaptureCharacteristic", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRecaptureCharacteristicTTip() As String
		Get
			Return ResourceManager.GetString("txtRecaptureCharacteristicTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReceiveTimeout() As String
		Get
			Return ResourceManager.GetString("txtReceiveTimeout", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReceiveTimeoutTTip() As String
		Get
			Return ResourceManager.GetString("txtReceiveTimeoutTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRecentColors() As String
		Get
			Return ResourceManager.GetString("txtRecentColors", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRecentProjects() As String
		Get
			Return ResourceManager.GetString("txtRecentProjects", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReduced() As String
		Get
			Return ResourceManager.GetString("txtReduced", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRedValidation() As String
		Get
			Return ResourceManager.GetString("txtRedValidation", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReference() As String
		Get
			Return ResourceManager.GetString("txtReference", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReferenceDimensionsAsReportable() As String
		Get
			Return ResourceManager.GetString("txtReferenceDimensionsAsReportable", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReferenceDims() As String
		Get
			Return ResourceManager.GetString("txtReferenceDims", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRefShort() As String
		Get
			Return ResourceManager.GetString("txtRefShort", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRegionofGrid() As String
		Get
			Return ResourceManager.GetString("txtRegionofGrid", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRegularFormat() As String
		Get
			Return ResourceManager.GetString("txtRegularFormat", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReject() As String
		Get
			Return ResourceManager.GetString("txtReject", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRejectReplacement() As String
		Get
			Return ResourceManager.GetString("txtRejectReplacement", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRelativeLocationtoSelection() As String
		Get
			Return ResourceManager.GetString("txtRelativeLocationtoSelection", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReload() As String
		Get
			Return ResourceManager.GetString("txtReload", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReloadInspListTip() As String
		Get
			Return ResourceManager.GetString("txtReloadInspListTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemove() As String
		Get
			Return ResourceManager.GetString("txtRemove", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveAll() As String
		Get
			Return ResourceManager.GetString("txtRemoveAll", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveBalloons() As String
		Get
			Return ResourceManager.GetString("txtRemoveBalloons", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveDrawing() As String
		Get
			Return ResourceManager.GetString("txtRemoveDrawing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveDrawingHint() As String
		Get
			Return ResourceManager.GetString("txtRemoveDrawingHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveFiles() As String
		Get
			Return ResourceManager.GetString("txtRemoveFiles", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveFromQAToolbar() As String
		Get
			Return ResourceManager.GetString("txtRemoveFromQAToolbar", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveSelectedListValue() As String
		Get
			Return ResourceManager.GetString("txtRemoveSelectedListValue", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveSelectedTemplate() As String
		Get
			Return ResourceManager.GetString("txtRemoveSelectedTemplate", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveTrailingZeros() As String
		Get
			Return ResourceManager.GetString("txtRemoveTrailingZeros", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRemoveTTip() As String
		Get
			Return ResourceManager.GetString("txtRemoveTTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRename() As String
		Get
			Return ResourceManager.GetString("txtRename", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRepairInstallation() As String
		Get
			Return ResourceManager.GetString("txtRepairInstallation", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReplace() As String
		Get
			Return ResourceManager.GetString("txtReplace", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReplaceDrawing() As String
		Get
			Return ResourceManager.GetString("txtReplaceDrawing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReplaceDrawingHint() As String
		Get
			Return ResourceManager.GetString("txtReplaceDrawingHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReplacementDrawing() As String
		Get
			Return ResourceManager.GetString("txtReplacementDrawing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReplacementProhibited() As String
		Get
			Return ResourceManager.GetString("txtReplacementProhibited", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReportNumber() As String
		Get
			Return ResourceManager.GetString("txtReportNumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRequiredFields() As String
		Get
			Return ResourceManager.GetString("txtRequiredFields", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRequirement() As String
		Get
			Return ResourceManager.GetString("txtRequirement", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtResBanner() As String
		Get
			Return ResourceManager.GetString("txtResBanner", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReset() As String
		Get
			Return ResourceManager.GetString("txtReset", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtResources() As String
		Get
			Return ResourceManager.GetString("txtResources", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtResultsCMM() As String
		Get
			Return ResourceManager.GetString("txtResultsCMM", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtResultsMeasurementInputNote() As String
		Get
			Return ResourceManager.GetString("txtResultsMeasurementInputNote", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtResultsMeasurements() As String
		Get
			Return ResourceManager.GetString("txtResultsMeasurements", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtResultsModule() As String
		Get
			Return ResourceManager.GetString("txtResultsModule", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtReuseNumber() As String
		Get
			Return ResourceManager.GetString("txtReuseNumber", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRevert() As String
		Get
			Return ResourceManager.GetString("txtRevert", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRevertToNodeLocked() As String
		Get
			Return ResourceManager.GetString("txtRevertToNodeLocked", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRevertToNodeLockedLicenseOnFail() As String
		Get
			Return ResourceManager.GetString("txtRevertToNodeLockedLicenseOnFail", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRevision() As String
		Get
			Return ResourceManager.GetString("txtRevision", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRight() As String
		Get
			Return ResourceManager.GetString("txtRight", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRighttoLeft() As String
		Get
			Return ResourceManager.GetString("txtRighttoLeft", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotate180() As String
		Get
			Return ResourceManager.GetString("txtRotate180", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotate270() As String
		Get
			Return ResourceManager.GetString("txtRotate270", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotate90() As String
		Get
			Return ResourceManager.GetString("txtRotate90", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotate90CounterClockwise() As String
		Get
			Return ResourceManager.GetString("txtRotate90CounterClockwise", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotate90TTip() As String
		Get
			Return ResourceManager.GetString("txtRotate90TTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateBalloon() As String
		Get
			Return ResourceManager.GetString("txtRotateBalloon", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateClockwise() As String
		Get
			Return ResourceManager.GetString("txtRotateClockwise", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateCounter90TTip() As String
		Get
			Return ResourceManager.GetString("txtRotateCounter90TTip", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateCounterClockwise() As String
		Get
			Return ResourceManager.GetString("txtRotateCounterClockwise", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateDrawing90TTipHint() As String
		Get
			Return ResourceManager.GetString("txtRotateDrawing90TTipHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateDrawingCounterClockwiseHint() As String
		Get
			Return ResourceManager.GetString("txtRotateDrawingCounterClockwiseHint", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotateFine() As String
		Get
			Return ResourceManager.GetString("txtRotateFine", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotation() As String
		Get
			Return ResourceManager.GetString("txtRotation", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRotations() As String
		Get
			Return ResourceManager.GetString("txtRotations", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRoughSpacing() As String
		Get
			Return ResourceManager.GetString("txtRoughSpacing", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRoundedRectangle() As String
		Get
			Return ResourceManager.GetString("txtRoundedRectangle", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRow() As String
		Get
			Return ResourceManager.GetString("txtRow", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRows() As String
		Get
			Return ResourceManager.GetString("txtRows", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property txtRowsAtoZ() As String
		Get
			Return ResourceManager.GetString("txtRowsAtoZ", resourceCulture)
		End Get
	End Property
	
End Module
End Namespace
