' Looks up user-facing text by key, one read-only property per resource entry, so callers get text
' for the chosen culture instead of hard-coded strings. Every getter follows the same path: it
' passes its own literal key and resourceCulture to ResourceManager.GetString and returns the
' result unchanged. The getters keep no state of their own and share only those two module
' members, so they can be read in any order and any number of times. Option Strict On needs no
' casts here because GetString already returns String.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization
Imports System.Resources

Namespace Localization
    Partial Friend Module AppStrings

        ''' <summary>
        ''' Each read makes a fresh GetString call, and these getters cache nothing. A change to
        ''' resourceCulture, or to the thread's UI culture, therefore shows on the next read. Text a
        ''' caller stored earlier keeps the language it was read in.
        ''' </summary>
        Friend ReadOnly Property txtHidePropManagerTTip() As String
            Get
                ' The key is the string literal, not the property name. The compiler does not
                ' check it, so a key with a typo still builds. The mistake only appears at run
                ' time, when GetString finds no entry and returns Nothing.
                Return ResourceManager.GetString("txtHidePropManagerTTip", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Friend limits these Shared module members to this assembly, so code in another assembly
        ''' cannot read them directly.
        ''' </summary>
        Friend ReadOnly Property txtHigh() As String
            Get
                ' Fallback example: with resourceCulture set to fr-CA, GetString searches fr-CA,
                ' then fr, then the neutral resources, and returns the first "txtHigh" it finds. A
                ' culture with no resources of its own therefore gets neutral text, not an error.
                Return ResourceManager.GetString("txtHigh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHole() As String
            Get
                ' If resourceCulture is Nothing, GetString uses the calling thread's
                ' CurrentUICulture. Two threads with different UI cultures can then read different
                ' text from this same property.
                Return ResourceManager.GetString("txtHole", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHoleCallout() As String
            Get
                ' Module members can be used without the AppStrings prefix anywhere
                ' DrariVia.Localization is imported. That is why most call sites can name these
                ' properties directly.
                Return ResourceManager.GetString("txtHoleCallout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHoleCallouts() As String
            Get
                ' txtHoleCallout and txtHoleCallouts are separate entries. The plural is not built
                ' from the singular, so each must be present for every culture that should
                ' translate it.
                Return ResourceManager.GetString("txtHoleCallouts", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHoleCalloutXOffsetTTip() As String
            Get
                ' The X and Y offset tooltips use independent keys. Editing one entry never
                ' changes the other, so both must be kept in step by hand.
                Return ResourceManager.GetString("txtHoleCalloutXOffsetTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHoleCalloutYOffsetTTip() As String
            Get
                Return ResourceManager.GetString("txtHoleCalloutYOffsetTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHoleFit() As String
            Get
                Return ResourceManager.GetString("txtHoleFit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHollow() As String
            Get
                Return ResourceManager.GetString("txtHollow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHome() As String
            Get
                Return ResourceManager.GetString("txtHome", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHorizontalBasedTemplate() As String
            Get
                Return ResourceManager.GetString("txtHorizontalBasedTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHorzScrollBarImageContrastDesc() As String
            Get
                ' The Desc and Name entries for the same setting are looked up separately, and no
                ' code here joins them. A caller that shows both makes two lookups.
                Return ResourceManager.GetString("txtHorzScrollBarImageContrastDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHorzScrollBarImageContrastName() As String
            Get
                Return ResourceManager.GetString("txtHorzScrollBarImageContrastName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHowMany() As String
            Get
                Return ResourceManager.GetString("txtHowMany", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHue() As String
            Get
                ' With Option Infer Off and Option Strict On, a local such as "Dim s = txtHue" in
                ' this project does not compile; it needs an explicit As String clause.
                Return ResourceManager.GetString("txtHue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtHueValidation() As String
            Get
                Return ResourceManager.GetString("txtHueValidation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIdentifier() As String
            Get
                Return ResourceManager.GetString("txtIdentifier", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImageCaptureResolution() As String
            Get
                Return ResourceManager.GetString("txtImageCaptureResolution", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImageFormatting() As String
            Get
                Return ResourceManager.GetString("txtImageFormatting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImageResizingOptTTip() As String
            Get
                Return ResourceManager.GetString("txtImageResizingOptTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImaging() As String
            Get
                Return ResourceManager.GetString("txtImaging", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImagingOCR() As String
            Get
                Return ResourceManager.GetString("txtImagingOCR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImport() As String
            Get
                ' Matching is by exact key. With IgnoreCase left at its default of False on the
                ' manager, a lookup for "txtimport" would not find this entry.
                Return ResourceManager.GetString("txtImport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImportFromPDFOrTIFF() As String
            Get
                Return ResourceManager.GetString("txtImportFromPDFOrTIFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImportNewDefaultSettings() As String
            Get
                ' The resource manager loads a culture's resource set once and reuses it. Repeated
                ' reads of this property after the first cost a table lookup, not a reload.
                Return ResourceManager.GetString("txtImportNewDefaultSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImportProperty() As String
            Get
                Return ResourceManager.GetString("txtImportProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImportValuesFromCSV() As String
            Get
                Return ResourceManager.GetString("txtImportValuesFromCSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImportXML() As String
            Get
                Return ResourceManager.GetString("txtImportXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImproperScalingDetected() As String
            Get
                Return ResourceManager.GetString("txtImproperScalingDetected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtImproperScalingTooltip() As String
            Get
                Return ResourceManager.GetString("txtImproperScalingTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInches() As String
            Get
                ' Only a unit label is returned. No measurement value passes through this getter
                ' and no conversion takes place.
                Return ResourceManager.GetString("txtInches", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIncidental() As String
            Get
                Return ResourceManager.GetString("txtIncidental", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInclude() As String
            Get
                Return ResourceManager.GetString("txtInclude", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIncludeLeader() As String
            Get
                Return ResourceManager.GetString("txtIncludeLeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIncomplete() As String
            Get
                Return ResourceManager.GetString("txtIncomplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInpsectionProjectTemplateDesc() As String
            Get
                ' The key must match the resource entry character for character and is kept
                ' exactly as written. Changing it here without changing the entry makes the
                ' property return Nothing.
                Return ResourceManager.GetString("txtInpsectionProjectTemplateDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsert() As String
            Get
                Return ResourceManager.GetString("txtInsert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertAfterTip() As String
            Get
                ' txtInsertAfterTip and txtInsertAfterTTip are distinct keys with their own
                ' entries. Swapping one for the other in a getter silently changes which text the
                ' caller shows.
                Return ResourceManager.GetString("txtInsertAfterTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertAfterTTip() As String
            Get
                Return ResourceManager.GetString("txtInsertAfterTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertBeforeTip() As String
            Get
                ' As with the "After" pair, the Tip and TTip "Before" keys resolve independently.
                ' Neither falls back to the other when one is missing.
                Return ResourceManager.GetString("txtInsertBeforeTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertBeforeTTip() As String
            Get
                Return ResourceManager.GetString("txtInsertBeforeTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertCADSymbol() As String
            Get
                Return ResourceManager.GetString("txtInsertCADSymbol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertChar() As String
            Get
                Return ResourceManager.GetString("txtInsertChar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertColumn() As String
            Get
                Return ResourceManager.GetString("txtInsertColumn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertCopyCharacteristic() As String
            Get
                ' The singular, plural and "WithBalloons" copy entries are three separate lookups.
                ' Nothing here picks between them by count, so the caller chooses which property
                ' to read.
                Return ResourceManager.GetString("txtInsertCopyCharacteristic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertCopyCharacteristics() As String
            Get
                Return ResourceManager.GetString("txtInsertCopyCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertCopyCharacteristicsWithBalloons() As String
            Get
                Return ResourceManager.GetString("txtInsertCopyCharacteristicsWithBalloons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertCutCharacteristics() As String
            Get
                Return ResourceManager.GetString("txtInsertCutCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertNote() As String
            Get
                Return ResourceManager.GetString("txtInsertNote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInsertRow() As String
            Get
                ' GetString returns Nothing for a key absent from every searched culture. If no
                ' usable resources can be found at all, not even neutral ones, it throws
                ' MissingManifestResourceException instead.
                Return ResourceManager.GetString("txtInsertRow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectedBy() As String
            Get
                Return ResourceManager.GetString("txtInspectedBy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspection() As String
            Get
                Return ResourceManager.GetString("txtInspection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionDimsOnly() As String
            Get
                Return ResourceManager.GetString("txtInspectionDimsOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionLevel() As String
            Get
                Return ResourceManager.GetString("txtInspectionLevel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionMethod() As String
            Get
                Return ResourceManager.GetString("txtInspectionMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionMethods() As String
            Get
                Return ResourceManager.GetString("txtInspectionMethods", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionOnly() As String
            Get
                Return ResourceManager.GetString("txtInspectionOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionProject() As String
            Get
                Return ResourceManager.GetString("txtInspectionProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionProjectTemplate() As String
            Get
                Return ResourceManager.GetString("txtInspectionProjectTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionSheet() As String
            Get
                Return ResourceManager.GetString("txtInspectionSheet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionTag() As String
            Get
                Return ResourceManager.GetString("txtInspectionTag", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionType() As String
            Get
                Return ResourceManager.GetString("txtInspectionType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInspectionVariable() As String
            Get
                Return ResourceManager.GetString("txtInspectionVariable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtDrariViaCustomField() As String
            Get
                ' Lookup goes only by key, so where a property sits in this module has no effect
                ' on what it returns.
                Return ResourceManager.GetString("txtDrariViaCustomField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInstance() As String
            Get
                Return ResourceManager.GetString("txtInstance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIntendedSheetSize() As String
            Get
                Return ResourceManager.GetString("txtIntendedSheetSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIntendedSheetSizeInfo1() As String
            Get
                ' Info1 and Info2 are fixed keys. No code composes the number into a key, so a
                ' third line would need its own property and resource entry.
                Return ResourceManager.GetString("txtIntendedSheetSizeInfo1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtIntendedSheetSizeInfo2() As String
            Get
                Return ResourceManager.GetString("txtIntendedSheetSizeInfo2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInternational() As String
            Get
                Return ResourceManager.GetString("txtInternational", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInvalidCharsInPath() As String
            Get
                Return ResourceManager.GetString("txtInvalidCharsInPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInvalidMeasurementInputRange() As String
            Get
                Return ResourceManager.GetString("txtInvalidMeasurementInputRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInvalidPortNumberFmt() As String
            Get
                ' The entry is returned verbatim and no String.Format is applied here. If the text
                ' holds composite-format placeholders, filling them is the caller's job, and a
                ' translation that renumbers them affects the caller's formatting, not this
                ' getter.
                Return ResourceManager.GetString("txtInvalidPortNumberFmt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInvalidSelection() As String
            Get
                Return ResourceManager.GetString("txtInvalidSelection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtInvalidValue() As String
            Get
                ' Missing-key example: if this entry were absent, "Value: " & txtInvalidValue
                ' would still give "Value: ", because & treats Nothing as empty.
                ' txtInvalidValue.Length would throw NullReferenceException.
                Return ResourceManager.GetString("txtInvalidValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtItemNo() As String
            Get
                Return ResourceManager.GetString("txtItemNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtJobdetails() As String
            Get
                Return ResourceManager.GetString("txtJobdetails", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtJobInformation() As String
            Get
                Return ResourceManager.GetString("txtJobInformation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtJobNumber() As String
            Get
                Return ResourceManager.GetString("txtJobNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtJOBNumberTTip() As String
            Get
                ' This key is cased differently from txtJobNumber. Each key must stay exactly as
                ' written for a case-sensitive lookup to find it.
                Return ResourceManager.GetString("txtJOBNumberTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtKey() As String
            Get
                Return ResourceManager.GetString("txtKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtKeyAttribute() As String
            Get
                Return ResourceManager.GetString("txtKeyAttribute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtKeyCharacteristics() As String
            Get
                Return ResourceManager.GetString("txtKeyCharacteristics", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtKeyFormat() As String
            Get
                Return ResourceManager.GetString("txtKeyFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtKilometers() As String
            Get
                Return ResourceManager.GetString("txtKilometers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtKnowledgeBase() As String
            Get
                Return ResourceManager.GetString("txtKnowledgeBase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLabel() As String
            Get
                Return ResourceManager.GetString("txtLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLabelColor() As String
            Get
                Return ResourceManager.GetString("txtLabelColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLast() As String
            Get
                Return ResourceManager.GetString("txtLast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLastBoxHint() As String
            Get
                ' txtLastBoxHint and txtLastPageHint are unrelated lookups even though their names
                ' pair up. Each needs its own entry per culture.
                Return ResourceManager.GetString("txtLastBoxHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLastCharacteristic() As String
            Get
                Return ResourceManager.GetString("txtLastCharacteristic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLastMeasurements() As String
            Get
                Return ResourceManager.GetString("txtLastMeasurements", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLastPageHint() As String
            Get
                Return ResourceManager.GetString("txtLastPageHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLatestNews() As String
            Get
                Return ResourceManager.GetString("txtLatestNews", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLaunchGridOptionsTTip() As String
            Get
                Return ResourceManager.GetString("txtLaunchGridOptionsTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLaunchTemplateEditor() As String
            Get
                Return ResourceManager.GetString("txtLaunchTemplateEditor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLayDirection() As String
            Get
                Return ResourceManager.GetString("txtLayDirection", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLeadColor() As String
            Get
                Return ResourceManager.GetString("txtLeadColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLeader() As String
            Get
                Return ResourceManager.GetString("txtLeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLeaderLine() As String
            Get
                Return ResourceManager.GetString("txtLeaderLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLeft() As String
            Get
                Return ResourceManager.GetString("txtLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLefttoRight() As String
            Get
                Return ResourceManager.GetString("txtLefttoRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLength() As String
            Get
                Return ResourceManager.GetString("txtLength", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLetters() As String
            Get
                Return ResourceManager.GetString("txtLetters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLevel() As String
            Get
                Return ResourceManager.GetString("txtLevel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLicenseServer() As String
            Get
                Return ResourceManager.GetString("txtLicenseServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLicenseServerName() As String
            Get
                Return ResourceManager.GetString("txtLicenseServerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLicenseServerPortNumber() As String
            Get
                ' The text is fetched on every read, so a label bound once at form load keeps its
                ' language even if the culture changes later.
                Return ResourceManager.GetString("txtLicenseServerPortNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLicenseServerSettings() As String
            Get
                Return ResourceManager.GetString("txtLicenseServerSettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLicenseType() As String
            Get
                Return ResourceManager.GetString("txtLicenseType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLicensing() As String
            Get
                Return ResourceManager.GetString("txtLicensing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLinear() As String
            Get
                Return ResourceManager.GetString("txtLinear", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLinearDims() As String
            Get
                Return ResourceManager.GetString("txtLinearDims", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLineColor() As String
            Get
                Return ResourceManager.GetString("txtLineColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLineProfileTTip() As String
            Get
                Return ResourceManager.GetString("txtLineProfileTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLineRunoutTTip() As String
            Get
                Return ResourceManager.GetString("txtLineRunoutTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtList() As String
            Get
                Return ResourceManager.GetString("txtList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLists() As String
            Get
                Return ResourceManager.GetString("txtLists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLoad() As String
            Get
                Return ResourceManager.GetString("txtLoad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLoadCMMFile() As String
            Get
                Return ResourceManager.GetString("txtLoadCMMFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLoadData() As String
            Get
                Return ResourceManager.GetString("txtLoadData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLoadDataFromDrawing() As String
            Get
                Return ResourceManager.GetString("txtLoadDataFromDrawing", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' A prompt is only text here. Whatever action follows the user's answer is decided by the
        ''' caller, not by this getter.
        ''' </summary>
        Friend ReadOnly Property txtLoadDefaultInspectionListsPrompt() As String
            Get
                Return ResourceManager.GetString("txtLoadDefaultInspectionListsPrompt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLocation() As String
            Get
                Return ResourceManager.GetString("txtLocation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLockBalloons() As String
            Get
                Return ResourceManager.GetString("txtLockBalloons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLogin() As String
            Get
                Return ResourceManager.GetString("txtLogin", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLoginToNetInspect() As String
            Get
                Return ResourceManager.GetString("txtLoginToNetInspect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLotSize() As String
            Get
                Return ResourceManager.GetString("txtLotSize", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLotSizeTTip() As String
            Get
                Return ResourceManager.GetString("txtLotSizeTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLow() As String
            Get
                Return ResourceManager.GetString("txtLow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLower() As String
            Get
                Return ResourceManager.GetString("txtLower", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLowerLimit() As String
            Get
                Return ResourceManager.GetString("txtLowerLimit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLowerLimitShort() As String
            Get
                Return ResourceManager.GetString("txtLowerLimitShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLowMemoryWarning() As String
            Get
                Return ResourceManager.GetString("txtLowMemoryWarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtLuminance() As String
            Get
                Return ResourceManager.GetString("txtLuminance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMachine() As String
            Get
                Return ResourceManager.GetString("txtMachine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMagnification() As String
            Get
                Return ResourceManager.GetString("txtMagnification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMajor() As String
            Get
                Return ResourceManager.GetString("txtMajor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMakeKey() As String
            Get
                Return ResourceManager.GetString("txtMakeKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMakeNotKey() As String
            Get
                Return ResourceManager.GetString("txtMakeNotKey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtmanual() As String
            Get
                ' This key is all lower case after "txt". Under default case-sensitive matching, a
                ' lookup for "txtManual" would not find it.
                Return ResourceManager.GetString("txtmanual", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtManufacturerName() As String
            Get
                Return ResourceManager.GetString("txtManufacturerName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtManufacturingProcessReference() As String
            Get
                Return ResourceManager.GetString("txtManufacturingProcessReference", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMappedBOMField() As String
            Get
                Return ResourceManager.GetString("txtMappedBOMField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMarginalPass() As String
            Get
                Return ResourceManager.GetString("txtMarginalPass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMass() As String
            Get
                Return ResourceManager.GetString("txtMass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMaterial() As String
            Get
                Return ResourceManager.GetString("txtMaterial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMaterials() As String
            Get
                Return ResourceManager.GetString("txtMaterials", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMathematicalOperators() As String
            Get
                Return ResourceManager.GetString("txtMathematicalOperators", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMatRemovalAllowance() As String
            Get
                Return ResourceManager.GetString("txtMatRemovalAllowance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMaxRoughness() As String
            Get
                Return ResourceManager.GetString("txtMaxRoughness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMeasurementsTab() As String
            Get
                Return ResourceManager.GetString("txtMeasurementsTab", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMeasurementsToken() As String
            Get
                Return ResourceManager.GetString("txtMeasurementsToken", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMeasurementXpertSerialNumber() As String
            Get
                Return ResourceManager.GetString("txtMeasurementXpertSerialNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMedium() As String
            Get
                Return ResourceManager.GetString("txtMedium", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMerge() As String
            Get
                Return ResourceManager.GetString("txtMerge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMeters() As String
            Get
                Return ResourceManager.GetString("txtMeters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMethod() As String
            Get
                Return ResourceManager.GetString("txtMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMethods() As String
            Get
                Return ResourceManager.GetString("txtMethods", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMetric() As String
            Get
                Return ResourceManager.GetString("txtMetric", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMFGApproval() As String
            Get
                Return ResourceManager.GetString("txtMFGApproval", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMFGApprovalDate() As String
            Get
                Return ResourceManager.GetString("txtMFGApprovalDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMicroIn() As String
            Get
                Return ResourceManager.GetString("txtMicroIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMicrons() As String
            Get
                Return ResourceManager.GetString("txtMicrons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMiddleLeft() As String
            Get
                Return ResourceManager.GetString("txtMiddleLeft", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMiddleRight() As String
            Get
                Return ResourceManager.GetString("txtMiddleRight", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMigration() As String
            Get
                Return ResourceManager.GetString("txtMigration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMile() As String
            Get
                Return ResourceManager.GetString("txtMile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMillimeters() As String
            Get
                Return ResourceManager.GetString("txtMillimeters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMils() As String
            Get
                Return ResourceManager.GetString("txtMils", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinimizeRibbon() As String
            Get
                Return ResourceManager.GetString("txtMinimizeRibbon", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinor() As String
            Get
                Return ResourceManager.GetString("txtMinor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinRoughness() As String
            Get
                Return ResourceManager.GetString("txtMinRoughness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinusTol() As String
            Get
                ' txtMinusTol, txtMinusTolerance and txtMinusTolShort are three independent
                ' entries. A translator can give each a different length, and none is cut down
                ' from another in code.
                Return ResourceManager.GetString("txtMinusTol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinusTolDefaultTTip() As String
            Get
                Return ResourceManager.GetString("txtMinusTolDefaultTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinusTolerance() As String
            Get
                Return ResourceManager.GetString("txtMinusTolerance", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinusTolShort() As String
            Get
                Return ResourceManager.GetString("txtMinusTolShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMinutes() As String
            Get
                Return ResourceManager.GetString("txtMinutes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMiscSymbols() As String
            Get
                Return ResourceManager.GetString("txtMiscSymbols", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMissingAnnotation() As String
            Get
                Return ResourceManager.GetString("txtMissingAnnotation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMm() As String
            Get
                ' txtMm and txtMillimeters are separate entries. Neither is derived from the
                ' other, so one can be changed without affecting the other.
                Return ResourceManager.GetString("txtMm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModel() As String
            Get
                Return ResourceManager.GetString("txtModel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModelConfigSpecific() As String
            Get
                Return ResourceManager.GetString("txtModelConfigSpecific", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModelParameterGroups() As String
            Get
                Return ResourceManager.GetString("txtModelParameterGroups", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModelParameters() As String
            Get
                Return ResourceManager.GetString("txtModelParameters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModelProperty() As String
            Get
                Return ResourceManager.GetString("txtModelProperty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModify() As String
            Get
                Return ResourceManager.GetString("txtModify", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModifyBalloons() As String
            Get
                Return ResourceManager.GetString("txtModifyBalloons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModifyingNotAllowedWhileOpen() As String
            Get
                Return ResourceManager.GetString("txtModifyingNotAllowedWhileOpen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModifyNotes() As String
            Get
                Return ResourceManager.GetString("txtModifyNotes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtModifyProject() As String
            Get
                Return ResourceManager.GetString("txtModifyProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMoreColors() As String
            Get
                Return ResourceManager.GetString("txtMoreColors", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Reading a property inside a tight loop repeats the lookup each pass. Copying it into a
        ''' local first does one lookup but holds that culture's text for the whole loop.
        ''' </summary>
        Friend ReadOnly Property txtMouseWheelZoom() As String
            Get
                Return ResourceManager.GetString("txtMouseWheelZoom", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMove() As String
            Get
                Return ResourceManager.GetString("txtMove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMoveBalloons() As String
            Get
                Return ResourceManager.GetString("txtMoveBalloons", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMultileaderNotes() As String
            Get
                Return ResourceManager.GetString("txtMultileaderNotes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMultiMeasDisplay() As String
            Get
                Return ResourceManager.GetString("txtMultiMeasDisplay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtMultisheet() As String
            Get
                Return ResourceManager.GetString("txtMultisheet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNA() As String
            Get
                ' txtNA and txtNACapital are separate entries, and the capital form is not
                ' produced by ToUpper. No culture-dependent upper-casing happens in code.
                Return ResourceManager.GetString("txtNA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNACapital() As String
            Get
                Return ResourceManager.GetString("txtNACapital", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtName() As String
            Get
                Return ResourceManager.GetString("txtName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNanometers() As String
            Get
                Return ResourceManager.GetString("txtNanometers", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNavigateBack() As String
            Get
                Return ResourceManager.GetString("txtNavigateBack", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNavigateForward() As String
            Get
                Return ResourceManager.GetString("txtNavigateForward", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNavigateNoSuchPage() As String
            Get
                Return ResourceManager.GetString("txtNavigateNoSuchPage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNetDashInspect() As String
            Get
                Return ResourceManager.GetString("txtNetDashInspect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNetDashInspectExportHint() As String
            Get
                Return ResourceManager.GetString("txtNetDashInspectExportHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNetInspect() As String
            Get
                Return ResourceManager.GetString("txtNetInspect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNetInspectAdditionalField() As String
            Get
                Return ResourceManager.GetString("txtNetInspectAdditionalField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewclassification() As String
            Get
                ' This key is cased differently from neighbours such as txtNewProject, and must be
                ' kept exactly as written for the lookup to succeed.
                Return ResourceManager.GetString("txtNewclassification", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewFAI() As String
            Get
                Return ResourceManager.GetString("txtNewFAI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewMethod() As String
            Get
                Return ResourceManager.GetString("txtNewMethod", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewProcess() As String
            Get
                Return ResourceManager.GetString("txtNewProcess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewProject() As String
            Get
                Return ResourceManager.GetString("txtNewProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewProjectDesc() As String
            Get
                Return ResourceManager.GetString("txtNewProjectDesc", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewValue() As String
            Get
                Return ResourceManager.GetString("txtNewValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNewVendor() As String
            Get
                Return ResourceManager.GetString("txtNewVendor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNext() As String
            Get
                Return ResourceManager.GetString("txtNext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNextBoxHint() As String
            Get
                ' The box and page hints for "Next" have keys of their own, separate from the
                ' "Last" hints. All four must exist for a culture to translate all four.
                Return ResourceManager.GetString("txtNextBoxHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNextCharacteristic() As String
            Get
                Return ResourceManager.GetString("txtNextCharacteristic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNextPageHint() As String
            Get
                Return ResourceManager.GetString("txtNextPageHint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNo() As String
            Get
                Return ResourceManager.GetString("txtNo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNodeLockedLicense() As String
            Get
                Return ResourceManager.GetString("txtNodeLockedLicense", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNomenclature() As String
            Get
                Return ResourceManager.GetString("txtNomenclature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNominal() As String
            Get
                Return ResourceManager.GetString("txtNominal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNominalOCRTTip() As String
            Get
                Return ResourceManager.GetString("txtNominalOCRTTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNominalOutOfRange() As String
            Get
                Return ResourceManager.GetString("txtNominalOutOfRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNominalValue() As String
            Get
                Return ResourceManager.GetString("txtNominalValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNominalValueTextOnly() As String
            Get
                Return ResourceManager.GetString("txtNominalValueTextOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNonconformanceNumber() As String
            Get
                Return ResourceManager.GetString("txtNonconformanceNumber", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNone() As String
            Get
                ' The value differs per culture. Stored data compared against it matches only
                ' under the culture in which that data was written.
                Return ResourceManager.GetString("txtNone", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNormal() As String
            Get
                Return ResourceManager.GetString("txtNormal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNote() As String
            Get
                Return ResourceManager.GetString("txtNote", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNoteBackgroundColor() As String
            Get
                Return ResourceManager.GetString("txtNoteBackgroundColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNoteBalloonPosition() As String
            Get
                ' Like every property here it has no setter. The displayed text changes only
                ' through the resource entries or the culture used for lookup.
                Return ResourceManager.GetString("txtNoteBalloonPosition", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
