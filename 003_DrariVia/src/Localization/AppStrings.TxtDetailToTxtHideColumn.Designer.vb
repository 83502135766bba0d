Option Strict On
Option Explicit On

Imports System

Namespace Localization
	
	Partial Friend Module AppStrings
		
		Friend ReadOnly Property txtDetailFAI() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDetailFAI", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDiameter() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDiameter", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDiameterTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDiameterTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDiamond() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDiamond", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDictionaryNotFound() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDictionaryNotFound", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDilate() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDilate", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDilateFilterTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDilateFilterTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDimBalloonPosition() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDimBalloonPosition", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDimension() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDimension", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDimensionalTextSource() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDimensionalTextSource", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDimensions() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDimensions", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDimXOffsetTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDimXOffsetTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDimYOffsetTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDimYOffsetTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDirection() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDirection", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDisableGrid() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDisableGrid", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDisableGridHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDisableGridHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDisableGrouping() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDisableGrouping", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDiskCaching() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDiskCaching", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDisplay() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDisplay", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDisplayAllValues() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDisplayAllValues", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDisplayMonochrome() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDisplayMonochrome", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocNumber() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocNumber", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocRestrictions() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocRestrictions", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocRevision() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocRevision", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocument() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocument", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocumentAlreadyExists() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocumentAlreadyExists", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocumentName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocumentName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocumentNumber() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocumentNumber", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocumentReadOnly() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocumentReadOnly", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDocumentRevision() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDocumentRevision", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDone() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDone", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDoNotModifyColors() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDoNotModifyColors", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDoNotResize() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDoNotResize", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDontAskMeAgainThisDrawing() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDontAskMeAgainThisDrawing", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawing() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawing", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingBorder() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingBorder", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingComparisonReport() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingComparisonReport", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingDefaults() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingDefaults", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingInfo() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingInfo", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingLayer() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingLayer", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingNumber() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingNumber", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingProperty() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingProperty", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingRevision() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingRevision", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingScale() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingScale", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingSheet() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingSheet", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrawingView() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrawingView", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDrwgPaperSize() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDrwgPaperSize", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDueDate() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDueDate", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDuplicateTemplate() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDuplicateTemplate", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDwgFileName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDwgFileName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtDwgPath() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtDwgPath", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEdgeEnhancement() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEdgeEnhancement", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEdgeFilterTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEdgeFilterTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEditInspectionMethods() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEditInspectionMethods", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEditOperations() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEditOperations", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEnableGrid() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEnableGrid", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEnableGridHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEnableGridHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEndCompare() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEndCompare", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEndInsertion() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEndInsertion", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEndRecapture() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEndRecapture", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEnforceNetInspectFieldMax() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEnforceNetInspectFieldMax", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEnglish() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEnglish", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEnterNumberOfPageToShow() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEnterNumberOfPageToShow", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEntireNote() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEntireNote", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtError() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtError", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtEULACaption() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtEULACaption", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcel() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcel", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcelApiError() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcelApiError", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcelExport() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcelExport", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcelFileDefaultSuffix() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcelFileDefaultSuffix", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcelFileExport() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcelFileExport", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcelTemplatesFolder() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcelTemplatesFolder", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExclude() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExclude", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExcludeTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExcludeTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExit() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExit", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExpandCollapseProperties() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExpandCollapseProperties", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExpandPropManagerTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExpandPropManagerTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExplodedNote() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExplodedNote", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExplodedNotes() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExplodedNotes", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExplodeNote() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExplodeNote", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExport() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExport", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportComparison() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportComparison", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportError() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportError", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExporting() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExporting", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportingSettings() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportingSettings", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportInspectionProject() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportInspectionProject", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportIxprj() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportIxprj", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportProjectDesc() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportProjectDesc", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportSheet() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportSheet", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportTemplate() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportTemplate", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportTemplates() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportTemplates", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportTo2DPDF() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportTo2DPDF", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportTo3DPDF() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportTo3DPDF", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportToArasDesc() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportToArasDesc", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportToExcelDesc() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportToExcelDesc", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportToPDF() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportToPDF", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportToXML() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportToXML", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportToXmlDesc() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportToXmlDesc", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExportValue() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExportValue", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtentsofDrawing() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtentsofDrawing", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtract() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtract", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractCharacteristic() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractCharacteristic", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractCustom() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractCustom", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractDimension() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractDimension", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractFromDrawing() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractFromDrawing", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractGeometricTolerance() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractGeometricTolerance", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractHoleCallout() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractHoleCallout", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractingCharacteristics() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractingCharacteristics", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtraction() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtraction", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractionCriteria() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractionCriteria", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractionSettings() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractionSettings", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractNote() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractNote", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractOther() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractOther", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractSelectedArea() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractSelectedArea", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractSurfaceFinishSymbol() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractSurfaceFinishSymbol", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractSymbol() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractSymbol", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtExtractWeldSymbol() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtExtractWeldSymbol", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFailedToFindAnnotation() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFailedToFindAnnotation", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFailedToObtainLic() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFailedToObtainLic", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFailedToObtainLicFromServer() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFailedToObtainLicFromServer", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFailure() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFailure", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFAINumber() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFAINumber", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFaiOptions() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFaiOptions", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFAIReportNumber() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFAIReportNumber", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFeet() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFeet", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFeetInches() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFeetInches", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFieldEntryTooLong() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFieldEntryTooLong", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFieldName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFieldName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFile() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFile", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFileAttachment() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFileAttachment", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFileExistsPromptFmt() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFileExistsPromptFmt", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFileLocations() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFileLocations", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFileName() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFileName", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFilePath() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFilePath", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFileTooLargeForNetInspect() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFileTooLargeForNetInspect", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFill() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFill", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFillColor() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFillColor", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFilterBy() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFilterBy", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFilterPublishing() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFilterPublishing", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFilters() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFilters", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFindCMMResults() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFindCMMResults", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFineRotation() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFineRotation", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFinished() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFinished", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFirst() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFirst", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFirstBoxHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFirstBoxHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFirstCharacteristic() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFirstCharacteristic", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFirstPageHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFirstPageHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFirstRequirement() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFirstRequirement", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFit() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFit", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitAll() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitAll", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitCellHeightToImage() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitCellHeightToImage", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitCellWidthToImage() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitCellWidthToImage", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitGrade() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitGrade", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitHeight() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitHeight", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFithHeightHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFithHeightHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitImageToCell() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitImageToCell", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitPage() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitPage", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitPage100Hint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitPage100Hint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitPageCompareHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitPageCompareHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitPageHeightHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitPageHeightHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitPageHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitPageHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitPageWidthHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitPageWidthHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitType() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitType", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitWidth() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitWidth", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFitWidthHint() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFitWidthHint", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFive() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFive", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFlagPentagon() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFlagPentagon", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFlagTriangle() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFlagTriangle", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFlatness() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFlatness", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFollowingFilesDidNotUpload() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFollowingFilesDidNotUpload", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFont() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFont", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFontColor() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFontColor", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFontSize() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFontSize", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtForm() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtForm", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFormat() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFormat", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtForReference() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtForReference", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFour() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFour", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFractional() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFractional", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFramedCharacters() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFramedCharacters", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFrequentlyUsedCharacters() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFrequentlyUsedCharacters", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFullFAI() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFullFAI", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFullLocation() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFullLocation", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtFullSpecification() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtFullSpecification", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGatheredDrawingInfo() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGatheredDrawingInfo", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGDTFontMode() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGDTFontMode", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGDTFontSupport() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGDTFontSupport", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGDTFontSupportForBasicAndReferenceAnnot() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGDTFontSupportForBasicAndReferenceAnnot", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGDTs() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGDTs", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGeneral() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGeneral", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGeneralSettings() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGeneralSettings", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGenerateBalloonsInstead() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGenerateBalloonsInstead", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGeneratePDF() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGeneratePDF", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGeometricTolerance() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGeometricTolerance", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGetSupport() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGetSupport", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGettingStarted() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGettingStarted", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGoOnline() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGoOnline", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGoOnlineInfo() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGoOnlineInfo", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGoOnlineSummary() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGoOnlineSummary", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGoTo() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGoTo", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGoToFirstPage() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGoToFirstPage", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGoToPrevPage() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGoToPrevPage", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGradians() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGradians", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGray() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGray", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGreenValidation() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGreenValidation", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGrid() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGrid", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridandLabels() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridandLabels", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridColumnZoom() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridColumnZoom", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridLabels() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridLabels", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridLines() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridLines", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridLocation() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridLocation", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridMargins() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridMargins", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridOnly() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridOnly", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridProperties() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridProperties", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridRowZoom() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridRowZoom", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGridVisibilityTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGridVisibilityTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGroup() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGroup", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGrouping() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGrouping", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGroupLevels() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGroupLevels", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGroupWithSharedBalloon() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGroupWithSharedBalloon", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGTOL() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGTOL", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGTOLBalloonPosition() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGTOLBalloonPosition", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGtolXOffsetTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGtolXOffsetTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGtolYOffsetTTip() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGtolYOffsetTTip", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtGUID() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtGUID", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtHeight() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtHeight", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtHelp() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtHelp", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtHexagon() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtHexagon", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtHexValidation() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtHexValidation", AppStrings.resourceCulture)
			End Get
		End Property
		
		Friend ReadOnly Property txtHideColumn() As String
			Get
				Return AppStrings.ResourceManager.GetString("txtHideColumn", AppStrings.resourceCulture)
			End Get
		End Property
	End Module
End Namespace
