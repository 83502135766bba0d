Option Strict On
Option Explicit On

Namespace Localization
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Partial Friend Module AppStrings
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DrariVia.AppStrings", GetType(AppStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property aboutPlusParameterFmt() As String
            Get
                Return ResourceManager.GetString("aboutPlusParameterFmt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property aboutString() As String
            Get
                Return ResourceManager.GetString("aboutString", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property aboutStringLocal() As String
            Get
                Return ResourceManager.GetString("aboutStringLocal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property acceptReplacement() As String
            Get
                Return ResourceManager.GetString("acceptReplacement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property accessToPDFisDenied() As String
            Get
                Return ResourceManager.GetString("accessToPDFisDenied", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property applicationName() As String
            Get
                Return ResourceManager.GetString("applicationName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property applicationNameLocal() As String
            Get
                Return ResourceManager.GetString("applicationNameLocal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnAddRangeTTip() As String
            Get
                Return ResourceManager.GetString("btnAddRangeTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnBrowseBalloonFavoriteSpecialTTip() As String
            Get
                Return ResourceManager.GetString("btnBrowseBalloonFavoriteSpecialTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnBrowseBalloonFavoriteTTip() As String
            Get
                Return ResourceManager.GetString("btnBrowseBalloonFavoriteTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnCancelTTip() As String
            Get
                Return ResourceManager.GetString("btnCancelTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnChangeColorTTip() As String
            Get
                Return ResourceManager.GetString("btnChangeColorTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnChangeTTip() As String
            Get
                Return ResourceManager.GetString("btnChangeTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnCheckLicenseTTip() As String
            Get
                Return ResourceManager.GetString("btnCheckLicenseTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnClose() As String
            Get
                Return ResourceManager.GetString("btnClose", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnDownTTip() As String
            Get
                Return ResourceManager.GetString("btnDownTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnExportTTip() As String
            Get
                Return ResourceManager.GetString("btnExportTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnFinishedTTip() As String
            Get
                Return ResourceManager.GetString("btnFinishedTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnInsertTTip() As String
            Get
                Return ResourceManager.GetString("btnInsertTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnLoadTTip() As String
            Get
                Return ResourceManager.GetString("btnLoadTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnNextTTip() As String
            Get
                Return ResourceManager.GetString("btnNextTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnPrevious() As String
            Get
                Return ResourceManager.GetString("btnPrevious", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnRemoveRangeTTip() As String
            Get
                Return ResourceManager.GetString("btnRemoveRangeTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property btnUpTTip() As String
            Get
                Return ResourceManager.GetString("btnUpTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property burnNote() As String
            Get
                Return ResourceManager.GetString("burnNote", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property burnNoteIntoDrawing() As String
            Get
                Return ResourceManager.GetString("burnNoteIntoDrawing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cantFindDefaultInspectionList() As String
            Get
                Return ResourceManager.GetString("cantFindDefaultInspectionList", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property captionError() As String
            Get
                Return ResourceManager.GetString("captionError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property captionFileSize() As String
            Get
                Return ResourceManager.GetString("captionFileSize", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property captionFileUpload() As String
            Get
                Return ResourceManager.GetString("captionFileUpload", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboAngularUnitsTTip() As String
            Get
                Return ResourceManager.GetString("cboAngularUnitsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboAQLTTip() As String
            Get
                Return ResourceManager.GetString("cboAQLTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboBalloonFitTTip() As String
            Get
                Return ResourceManager.GetString("cboBalloonFitTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboBalloonShapeTTip() As String
            Get
                Return ResourceManager.GetString("cboBalloonShapeTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboDefaultClassTTip() As String
            Get
                Return ResourceManager.GetString("cboDefaultClassTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboDefaultSortTTip() As String
            Get
                Return ResourceManager.GetString("cboDefaultSortTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboExportTemplatesTTip() As String
            Get
                Return ResourceManager.GetString("cboExportTemplatesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboExtractionMethodTTip() As String
            Get
                Return ResourceManager.GetString("cboExtractionMethodTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboInspectLevelTTip() As String
            Get
                Return ResourceManager.GetString("cboInspectLevelTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboInspectTypeTTip() As String
            Get
                Return ResourceManager.GetString("cboInspectTypeTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboLinearFormatTTip() As String
            Get
                Return ResourceManager.GetString("cboLinearFormatTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboLinearUnitsTTip() As String
            Get
                Return ResourceManager.GetString("cboLinearUnitsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboPortNumberTTip() As String
            Get
                Return ResourceManager.GetString("cboPortNumberTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboReceiveTimeoutTTip() As String
            Get
                Return ResourceManager.GetString("cboReceiveTimeoutTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboSendTimeoutTTip() As String
            Get
                Return ResourceManager.GetString("cboSendTimeoutTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboSpecifiedDrawingLayerTTip() As String
            Get
                Return ResourceManager.GetString("cboSpecifiedDrawingLayerTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cboVendorTTip() As String
            Get
                Return ResourceManager.GetString("cboVendorTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property charTypeDimension() As String
            Get
                Return ResourceManager.GetString("charTypeDimension", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property charTypeGTolerance() As String
            Get
                Return ResourceManager.GetString("charTypeGTolerance", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property charTypeHoleCallout() As String
            Get
                Return ResourceManager.GetString("charTypeHoleCallout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property charTypeNote() As String
            Get
                Return ResourceManager.GetString("charTypeNote", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property charTypeOther() As String
            Get
                Return ResourceManager.GetString("charTypeOther", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property charTypeSymbol() As String
            Get
                Return ResourceManager.GetString("charTypeSymbol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chkAutoSizeCellHeightTTip() As String
            Get
                Return ResourceManager.GetString("chkAutoSizeCellHeightTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chkAutoSizeCellWidthTTip() As String
            Get
                Return ResourceManager.GetString("chkAutoSizeCellWidthTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chkAutoSizeImageTTip() As String
            Get
                Return ResourceManager.GetString("chkAutoSizeImageTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chkIncludeWatermarkTTip() As String
            Get
                Return ResourceManager.GetString("chkIncludeWatermarkTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chkMarkBalloonsAsPDFAnnotationsTTip() As String
            Get
                Return ResourceManager.GetString("chkMarkBalloonsAsPDFAnnotationsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeAngular() As String
            Get
                Return ResourceManager.GetString("chrSubtypeAngular", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeAngularity() As String
            Get
                Return ResourceManager.GetString("chrSubtypeAngularity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeCircularity() As String
            Get
                Return ResourceManager.GetString("chrSubtypeCircularity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeCircularRunout() As String
            Get
                Return ResourceManager.GetString("chrSubtypeCircularRunout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeConcentricity() As String
            Get
                Return ResourceManager.GetString("chrSubtypeConcentricity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeCylindricity() As String
            Get
                Return ResourceManager.GetString("chrSubtypeCylindricity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeDiametric() As String
            Get
                Return ResourceManager.GetString("chrSubtypeDiametric", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeFlatness() As String
            Get
                Return ResourceManager.GetString("chrSubtypeFlatness", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeLinear() As String
            Get
                Return ResourceManager.GetString("chrSubtypeLinear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeParallelism() As String
            Get
                Return ResourceManager.GetString("chrSubtypeParallelism", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypePerpendicularity() As String
            Get
                Return ResourceManager.GetString("chrSubtypePerpendicularity", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypePosition() As String
            Get
                Return ResourceManager.GetString("chrSubtypePosition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeProfileLine() As String
            Get
                Return ResourceManager.GetString("chrSubtypeProfileLine", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeProfileOfSurface() As String
            Get
                Return ResourceManager.GetString("chrSubtypeProfileOfSurface", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeRadial() As String
            Get
                Return ResourceManager.GetString("chrSubtypeRadial", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeStraightness() As String
            Get
                Return ResourceManager.GetString("chrSubtypeStraightness", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeSurfFinish() As String
            Get
                Return ResourceManager.GetString("chrSubtypeSurfFinish", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeSymmetry() As String
            Get
                Return ResourceManager.GetString("chrSubtypeSymmetry", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeTotalRunout() As String
            Get
                Return ResourceManager.GetString("chrSubtypeTotalRunout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property chrSubtypeWeld() As String
            Get
                Return ResourceManager.GetString("chrSubtypeWeld", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckAttachToCharacteristicTTip() As String
            Get
                Return ResourceManager.GetString("ckAttachToCharacteristicTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckAutoBalloonTTip() As String
            Get
                Return ResourceManager.GetString("ckAutoBalloonTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonBlockSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonBlockSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonDimsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonDimsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonGtolsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonGtolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonHoleCalloutsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonHoleCalloutsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonMleaderNotesTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonMleaderNotesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonNotesTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonNotesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonProxyEntitiesTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonProxyEntitiesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonSFSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonSFSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonSurfaceFinishSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonSurfaceFinishSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckBalloonWeldSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckBalloonWeldSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckCloseTemplateTTip() As String
            Get
                Return ResourceManager.GetString("ckCloseTemplateTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckCreateEachInstanceTTip() As String
            Get
                Return ResourceManager.GetString("ckCreateEachInstanceTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractBlockSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractBlockSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractCustomSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractCustomSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractDimsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractDimsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractGtolsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractGtolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractHoleCalloutsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractHoleCalloutsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractMleaderNotesTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractMleaderNotesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractNotesTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractNotesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractProxyEntitiesTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractProxyEntitiesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractSFTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractSFTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractSurfaceFinishSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractSurfaceFinishSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckExtractWeldSymbolsTTip() As String
            Get
                Return ResourceManager.GetString("ckExtractWeldSymbolsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckIgnoreUserAddedTextTTip() As String
            Get
                Return ResourceManager.GetString("ckIgnoreUserAddedTextTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckIncludeBasicDimsTTip() As String
            Get
                Return ResourceManager.GetString("ckIncludeBasicDimsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckIncludeLeaderTTip() As String
            Get
                Return ResourceManager.GetString("ckIncludeLeaderTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckIncludeRODimsTTip() As String
            Get
                Return ResourceManager.GetString("ckIncludeRODimsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckIncludeSheetFormatNotesTTip() As String
            Get
                Return ResourceManager.GetString("ckIncludeSheetFormatNotesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckInspectionDimsOnlyTTip() As String
            Get
                Return ResourceManager.GetString("ckInspectionDimsOnlyTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckLockBalloonsTTip() As String
            Get
                Return ResourceManager.GetString("ckLockBalloonsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckRemoveTrailingZerosTTip() As String
            Get
                Return ResourceManager.GetString("ckRemoveTrailingZerosTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckRotateBalloonTTip() As String
            Get
                Return ResourceManager.GetString("ckRotateBalloonTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckSplitchamfersTTip() As String
            Get
                Return ResourceManager.GetString("ckSplitchamfersTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckSplitHoleCalloutsTTip() As String
            Get
                Return ResourceManager.GetString("ckSplitHoleCalloutsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckSplitNotesTTip() As String
            Get
                Return ResourceManager.GetString("ckSplitNotesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckUseDualDimValueTTip() As String
            Get
                Return ResourceManager.GetString("ckUseDualDimValueTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckUseNodeLockedAsBackupTTip() As String
            Get
                Return ResourceManager.GetString("ckUseNodeLockedAsBackupTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ckUseOverriddenValueTTip() As String
            Get
                Return ResourceManager.GetString("ckUseOverriddenValueTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property classification() As String
            Get
                Return ResourceManager.GetString("classification", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property classifications() As String
            Get
                Return ResourceManager.GetString("classifications", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdAbout() As String
            Get
                Return ResourceManager.GetString("cmdAbout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdAddBalloons() As String
            Get
                Return ResourceManager.GetString("cmdAddBalloons", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdAddCharacteristic() As String
            Get
                Return ResourceManager.GetString("cmdAddCharacteristic", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdCreateSheet() As String
            Get
                Return ResourceManager.GetString("cmdCreateSheet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdEditProject() As String
            Get
                Return ResourceManager.GetString("cmdEditProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdHelp() As String
            Get
                Return ResourceManager.GetString("cmdHelp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdInspectionMethods() As String
            Get
                Return ResourceManager.GetString("cmdInspectionMethods", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdLicensing() As String
            Get
                Return ResourceManager.GetString("cmdLicensing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdNewInspectionProject() As String
            Get
                Return ResourceManager.GetString("cmdNewInspectionProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdProcesses() As String
            Get
                Return ResourceManager.GetString("cmdProcesses", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdQuickStartTour() As String
            Get
                Return ResourceManager.GetString("cmdQuickStartTour", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdRefreshProject() As String
            Get
                Return ResourceManager.GetString("cmdRefreshProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdRemoveBalloons() As String
            Get
                Return ResourceManager.GetString("cmdRemoveBalloons", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdRemoveTags() As String
            Get
                Return ResourceManager.GetString("cmdRemoveTags", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdSelectBalloons() As String
            Get
                Return ResourceManager.GetString("cmdSelectBalloons", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdTemplateEditor() As String
            Get
                Return ResourceManager.GetString("cmdTemplateEditor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdUpdateProject() As String
            Get
                Return ResourceManager.GetString("cmdUpdateProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cmdVendors() As String
            Get
                Return ResourceManager.GetString("cmdVendors", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property colSpecification() As String
            Get
                Return ResourceManager.GetString("colSpecification", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemLeft() As String
            Get
                Return ResourceManager.GetString("comboBoxItemLeft", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemLower() As String
            Get
                Return ResourceManager.GetString("comboBoxItemLower", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemLowerLeft() As String
            Get
                Return ResourceManager.GetString("comboBoxItemLowerLeft", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemLowerRight() As String
            Get
                Return ResourceManager.GetString("comboBoxItemLowerRight", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemRight() As String
            Get
                Return ResourceManager.GetString("comboBoxItemRight", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemUpper() As String
            Get
                Return ResourceManager.GetString("comboBoxItemUpper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemUpperLeft() As String
            Get
                Return ResourceManager.GetString("comboBoxItemUpperLeft", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comboBoxItemUpperRight() As String
            Get
                Return ResourceManager.GetString("comboBoxItemUpperRight", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property commandBarName() As String
            Get
                Return ResourceManager.GetString("commandBarName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property commitComparison() As String
            Get
                Return ResourceManager.GetString("commitComparison", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property compareEntireDrawings() As String
            Get
                Return ResourceManager.GetString("compareEntireDrawings", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property compareSelectedPages() As String
            Get
                Return ResourceManager.GetString("compareSelectedPages", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property comparisonInProgress() As String
            Get
                Return ResourceManager.GetString("comparisonInProgress", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property custListSrcError() As String
            Get
                Return ResourceManager.GetString("custListSrcError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property dgvAttributesTTip() As String
            Get
                Return ResourceManager.GetString("dgvAttributesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property dgvExportTemplatesTTip() As String
            Get
                Return ResourceManager.GetString("dgvExportTemplatesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property dgvPrecisionTTip() As String
            Get
                Return ResourceManager.GetString("dgvPrecisionTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property dgvRangesTTip() As String
            Get
                Return ResourceManager.GetString("dgvRangesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property dgvVendorsTTip() As String
            Get
                Return ResourceManager.GetString("dgvVendorsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property excelWriteToFolderDenied() As String
            Get
                Return ResourceManager.GetString("excelWriteToFolderDenied", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property faProjectOpenFilesWereRenamedMsg() As String
            Get
                Return ResourceManager.GetString("faProjectOpenFilesWereRenamedMsg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fileWasRemovedFromMRU() As String
            Get
                Return ResourceManager.GetString("fileWasRemovedFromMRU", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterAdobePDFType() As String
            Get
                Return ResourceManager.GetString("filterAdobePDFType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterAllFiles() As String
            Get
                Return ResourceManager.GetString("filterAllFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterCommaSeparatedValue() As String
            Get
                Return ResourceManager.GetString("filterCommaSeparatedValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterDrawingFile() As String
            Get
                Return ResourceManager.GetString("filterDrawingFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterInspectionListXml() As String
            Get
                Return ResourceManager.GetString("filterInspectionListXml", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterInspectionPackage() As String
            Get
                Return ResourceManager.GetString("filterInspectionPackage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterInspectionProject() As String
            Get
                Return ResourceManager.GetString("filterInspectionProject", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterInspectionProjectTemplate() As String
            Get
                Return ResourceManager.GetString("filterInspectionProjectTemplate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterIXFATemplates() As String
            Get
                Return ResourceManager.GetString("filterIXFATemplates", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterProjectFileType() As String
            Get
                Return ResourceManager.GetString("filterProjectFileType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterTemplateFilesOffice11() As String
            Get
                Return ResourceManager.GetString("filterTemplateFilesOffice11", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterTemplateFilesOffice12() As String
            Get
                Return ResourceManager.GetString("filterTemplateFilesOffice12", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterXLSFiles() As String
            Get
                Return ResourceManager.GetString("filterXLSFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterXLSXFiles() As String
            Get
                Return ResourceManager.GetString("filterXLSXFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property filterXMLFiles() As String
            Get
                Return ResourceManager.GetString("filterXMLFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtDbLoadError() As String
            Get
                Return ResourceManager.GetString("fmtDbLoadError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtDbSaveError() As String
            Get
                Return ResourceManager.GetString("fmtDbSaveError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtDBValidationError() As String
            Get
                Return ResourceManager.GetString("fmtDBValidationError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtFileSerializationError() As String
            Get
                Return ResourceManager.GetString("fmtFileSerializationError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtInitialDbLoad() As String
            Get
                Return ResourceManager.GetString("fmtInitialDbLoad", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtLoadDataForDrawingConfirm() As String
            Get
                Return ResourceManager.GetString("fmtLoadDataForDrawingConfirm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtPropertyExists() As String
            Get
                Return ResourceManager.GetString("fmtPropertyExists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtRemoveDrawingConfirm() As String
            Get
                Return ResourceManager.GetString("fmtRemoveDrawingConfirm", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property fmtTemplateLoadError() As String
            Get
                Return ResourceManager.GetString("fmtTemplateLoadError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property helpFileMissing() As String
            Get
                Return ResourceManager.GetString("helpFileMissing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property hideCaptures() As String
            Get
                Return ResourceManager.GetString("hideCaptures", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property includeComments() As String
            Get
                Return ResourceManager.GetString("includeComments", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property includeCommentsTTip() As String
            Get
                Return ResourceManager.GetString("includeCommentsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ixEditionName() As String
            Get
                Return ResourceManager.GetString("ixEditionName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ixEditionNameLocal() As String
            Get
                Return ResourceManager.GetString("ixEditionNameLocal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblBalloonFillColorTTip() As String
            Get
                Return ResourceManager.GetString("lblBalloonFillColorTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblBalloonStartValueTTip() As String
            Get
                Return ResourceManager.GetString("lblBalloonStartValueTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblBalloonStyleTTip() As String
            Get
                Return ResourceManager.GetString("lblBalloonStyleTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblBalloonTextColorTTip() As String
            Get
                Return ResourceManager.GetString("lblBalloonTextColorTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblBalloonTextSizeTTip() As String
            Get
                Return ResourceManager.GetString("lblBalloonTextSizeTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblColumnsTTip() As String
            Get
                Return ResourceManager.GetString("lblColumnsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblFailValue() As String
            Get
                Return ResourceManager.GetString("lblFailValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblMargPassValue() As String
            Get
                Return ResourceManager.GetString("lblMargPassValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblMaxBalloonCharactersTTip() As String
            Get
                Return ResourceManager.GetString("lblMaxBalloonCharactersTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblPassValue() As String
            Get
                Return ResourceManager.GetString("lblPassValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lblRowsTTip() As String
            Get
                Return ResourceManager.GetString("lblRowsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lcgLeaderLines() As String
            Get
                Return ResourceManager.GetString("lcgLeaderLines", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lciShowLeadLines() As String
            Get
                Return ResourceManager.GetString("lciShowLeadLines", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lnkSupportMail() As String
            Get
                Return ResourceManager.GetString("lnkSupportMail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lstBoxBlockAttributesTTip() As String
            Get
                Return ResourceManager.GetString("lstBoxBlockAttributesTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lstBoxBlocksTTip() As String
            Get
                Return ResourceManager.GetString("lstBoxBlocksTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lstBoxHoleCalloutsTTip() As String
            Get
                Return ResourceManager.GetString("lstBoxHoleCalloutsTTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lstBoxSurfaceFinishesTTip() As String
            Get
                Return ResourceManager.GetString("lstBoxSurfaceFinishesTTip", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
