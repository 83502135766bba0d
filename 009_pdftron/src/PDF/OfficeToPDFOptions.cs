using pdftron.Common;
using pdftron.SDF;
using System;

namespace pdftron.PDF
{
	/// <summary>
	/// Options for converting Office document file types to PDF.
	/// </summary>
	public class OfficeToPDFOptions : ConversionOptions
	{
		/// <summary>
		/// This option controls how LibreOffice-Impress animations are handled.
		/// </summary>
		
		public enum AnimationMode
		{
			/// <summary>
			/// Ignore animations. Output the slide in its current state.
			/// </summary>
			e_ignore = 0,
			/// <summary>
			/// All animations are enumerated and the piece of the slide for each step of the animation is rendered as a piece of the paginated document.
			/// </summary>
			e_paginate = 1,
		};

		/// <summary>
		/// Get the current set of animation handling options.
		/// </summary>
		public AnimationMode GetAnimationHandling()
		{
			// Every getter in this class follows one pattern: look the key up in mDict, and if it
			// is absent or holds a null object return a hard-coded default. The default lives only
			// in the getter and is never written into the dictionary.
			var obj = this.mDict.FindObj("AnimationMode");
			// A missing key and an explicit null object are treated alike, so either one yields
			// e_ignore.
			if (obj != null && !obj.IsNull())
				return ((AnimationMode)obj.GetNumber());

			// When nothing has been stored, the default is e_ignore, whose numeric value is 0.
			return AnimationMode.e_ignore;
		}

		/// <summary>
		/// The default option for animations is to ignore them and to output a PDF of the slide as displayed by LibreOffice.
		/// </summary>
		public OfficeToPDFOptions SetAnimationHandling(AnimationMode value)
		{
			// The enum is stored as a plain number under "AnimationMode". The getter casts that
			// number back without a range check, so a stored number outside the enum passes
			// straight through.
			this.mDict.PutNumber("AnimationMode", (int)value);
			return this;
		}

		/// <summary>
		/// Defaults to false when unset.
		/// </summary>
		public bool GetApplyPageBreaksToSheet()
		{
			var obj = this.mDict.FindObj("ApplyPageBreaksToSheet");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Specifies whether the page setup print area and page breaks are applied to the sheet or not.
		/// </summary>
		/// <remarks>If enabled, the page setup print area and page breaks will be applied
		/// to the output document, creating a layout like the printed version would.
		/// If disabled, the print area and page breaks are ignored.</remarks>
		public OfficeToPDFOptions SetApplyPageBreaksToSheet(bool value)
		{
			this.mDict.PutBool("ApplyPageBreaksToSheet", value);
			return this;
		}

		/// <summary>
		/// Margins are read as doubles in logical inches. When unset, each of the four margins
		/// returns 1.0.
		/// </summary>
		public double GetDefaultMarginBottom()
		{
			var obj = this.mDict.FindObj("DefaultMarginBottom");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			return 1.0;
		}

		/// <summary>
		/// Specifies the margin at the bottom of each page (in logical inches) to be applied.
		/// </summary>
		/// <remarks>By default the margin at the bottom of each page is set to 1.0.
		/// Setting it to a different value will override the one set in the document metadata.</remarks>
		public OfficeToPDFOptions SetDefaultMarginBottom(double value)
		{
			// The value is stored as given. No range or sign check happens here, so zero or
			// negative margins are accepted.
			this.mDict.PutNumber("DefaultMarginBottom", value);
			return this;
		}

		public double GetDefaultMarginLeft()
		{
			var obj = this.mDict.FindObj("DefaultMarginLeft");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			return 1.0;
		}

		/// <summary>
		/// Specifies the margin at the left edge of each page (in logical inches) to be applied.
		/// </summary>
		/// <remarks>By default the margin at the left edge of each page is set to 1.0.
		/// Setting it to a different value will override the one set in the document metadata.</remarks>
		public OfficeToPDFOptions SetDefaultMarginLeft(double value)
		{
			this.mDict.PutNumber("DefaultMarginLeft", value);
			return this;
		}

		public double GetDefaultMarginRight()
		{
			var obj = this.mDict.FindObj("DefaultMarginRight");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			return 1.0;
		}

		/// <summary>
		/// Specifies the margin at the right edge of each page (in logical inches) to be applied.
		/// </summary>
		/// <remarks>By default the margin at the right edge of each page is set to 1.0.
		/// Setting it to a different value will override the one set in the document metadata.</remarks>
		public OfficeToPDFOptions SetDefaultMarginRight(double value)
		{
			this.mDict.PutNumber("DefaultMarginRight", value);
			return this;
		}

		public double GetDefaultMarginTop()
		{
			var obj = this.mDict.FindObj("DefaultMarginTop");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			return 1.0;
		}

		/// <summary>
		/// Specifies the margin at the top of each page (in logical inches) to be applied.
		/// </summary>
		/// <remarks>By default the margin at the top of each page is set to 1.0.
		/// Setting it to a different value will override the one set in the document metadata.</remarks>
		public OfficeToPDFOptions SetDefaultMarginTop(double value)
		{
			this.mDict.PutNumber("DefaultMarginTop", value);
			return this;
		}

		/// <summary>
		/// When unset, the page height defaults to 11.0, and the width getter below defaults to
		/// 8.5. Together that gives an 8.5 x 11 inch page.
		/// </summary>
		public double GetDefaultPageHeight()
		{
			var obj = this.mDict.FindObj("DefaultPageHeight");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			// Only this getter supplies the 11.0 fallback; the dictionary holds no value until the
			// setter is called.
			return 11.0;
		}

		/// <summary>
		/// The height (in logical inches) of the page that will be applied to the document pages.
		/// </summary>
		/// <remarks>If this option is not set the document page height will be set
		/// to match the document metadata of the host document format. If the document metadata does not include
		/// this value then this option is used.</remarks>
		public OfficeToPDFOptions SetDefaultPageHeight(double value)
		{
			this.mDict.PutNumber("DefaultPageHeight", value);
			return this;
		}

		public double GetDefaultPageWidth()
		{
			var obj = this.mDict.FindObj("DefaultPageWidth");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			return 8.5;
		}

		/// <summary>
		/// The width (in logical inches) of the page that will be applied to the output document pages.
		/// </summary>
		/// <remarks>If this option is not set the output page width will be set
		/// to match the document metadata of the host document format. If the document metadata does not include
		/// this value then this option is used.</remarks>
		public OfficeToPDFOptions SetDefaultPageWidth(double value)
		{
			this.mDict.PutNumber("DefaultPageWidth", value);
			return this;
		}

		public bool GetDisableExcelHeadersFooters()
		{
			var obj = this.mDict.FindObj("DisableExcelHeadersFooters");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Controls whether to ignore the page headers and footers found
		/// in Excel worksheets.
		/// </summary>

		public OfficeToPDFOptions SetDisableExcelHeadersFooters(bool value)
		{
			this.mDict.PutBool("DisableExcelHeadersFooters", value);
			return this;
		}

		public bool GetDisableExcelMargins()
		{
			var obj = this.mDict.FindObj("DisableExcelMargins");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Controls whether to ignore the page margins found
		/// in Excel worksheets.
		/// </summary>

		public OfficeToPDFOptions SetDisableExcelMargins(bool value)
		{
			this.mDict.PutBool("DisableExcelMargins", value);
			return this;
		}

		public bool GetDisableSheetHeightLimit()
		{
			var obj = this.mDict.FindObj("DisableSheetHeightLimit");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Disables the limitations on the height of the vertical page that will be used to display a sheet.
		/// </summary>
		/// <remarks>This option applies only to
		/// horizontally paginated documents, including pagination forced by using the ApplyPageBreaksToSheet
		/// option.
		/// </remarks>
		/// <param name="value">True disables the limitations on internal page height while converting horizontally
		/// paginated sheets. False applies the limitations on internal page height.</param>
		public OfficeToPDFOptions SetDisableSheetHeightLimit(bool value)
		{
			this.mDict.PutBool("DisableSheetHeightLimit", value);
			return this;
		}

		/// <summary>
		/// Unlike most flags here, this one defaults to true, so tracked insertions and deletions
		/// are shown unless it is turned off.
		/// </summary>
		public bool GetDisplayChangeTracking()
		{
			var obj = this.mDict.FindObj("DisplayChangeTracking");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return true;
		}

		/// <summary>
		/// Controls whether tracked document changes (in track changes mode) are represented in the output document.
		/// </summary>
		/// <remarks>This affects only insertions and deletions, attribute changes and move tracking are ignored.</remarks>
		public OfficeToPDFOptions SetDisplayChangeTracking(bool value)
		{
			this.mDict.PutBool("DisplayChangeTracking", value);
			return this;
		}


		/// <summary>
		/// Controls how to display comments in the output document.
		/// </summary>

		public enum DisplayComments
		{
			/// <summary>
			/// Comments are not displayed in the output document.
			/// </summary>
			e_off = 0,
			/// <summary>
			/// Comments will be displayed as annotations in the output document.
			/// </summary>
			e_annotations = 1,
		};

		/// <summary>
		/// Get the flag that controls how comments are displayed in the document output.
		/// </summary>
		public DisplayComments GetDisplayComments()
		{
			// This getter follows the same pattern as AnimationMode, casting the stored number to
			// DisplayComments without validation.
			var obj = this.mDict.FindObj("DisplayComments");
			if (obj != null && !obj.IsNull())
				return ((DisplayComments)obj.GetNumber());

			return DisplayComments.e_off;
		}
		/// <summary>
		/// Set the flag that controls how comments will be displayed in the converted document.
		/// </summary>
		public OfficeToPDFOptions SetDisplayComments(DisplayComments value)
		{
			this.mDict.PutNumber("DisplayComments", (int)value);
			return this;
		}

		public bool GetDisplayHiddenCells()
		{
			var obj = this.mDict.FindObj("DisplayHiddenCells");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Whether to display cells that are hidden in the worksheet.
		/// </summary>

		public OfficeToPDFOptions SetDisplayHiddenCells(bool value)
		{
			this.mDict.PutBool("DisplayHiddenCells", value);
			return this;
		}

		public bool GetDisplayHiddenText()
		{
			var obj = this.mDict.FindObj("DisplayHiddenText");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Whether to display text that is hidden in the document.
		/// </summary>
		public OfficeToPDFOptions SetDisplayHiddenText(bool value)
		{
			this.mDict.PutBool("DisplayHiddenText", value);
			return this;
		}


		/// <summary>
		/// Controls whether speaker notes are displayed and how they are displayed.
		/// </summary>

		public enum DisplaySpeakerNotes
		{
			/// <summary>
			/// Speaker notes are not included in the output document.
			/// </summary>
			e_no_speaker_notes = 0,
			/// <summary>
			/// The speaker notes will be displayed as annotations associated with the relevant pages.
			/// </summary>
			e_speaker_notes_annotations = 1,
		};

		/// <summary>
		/// Get the current setting for the processing of speaker notes found in presentation documents.
		/// </summary>
		public DisplaySpeakerNotes GetDisplaySpeakerNotes()
		{
			var obj = this.mDict.FindObj("DisplaySpeakerNotes");
			if (obj != null && !obj.IsNull())
				return ((DisplaySpeakerNotes)obj.GetNumber());

			return DisplaySpeakerNotes.e_no_speaker_notes;
		}
		/// <summary>
		/// Set whether speaker notes will be added to PDF and if so how they will be displayed.
		/// </summary>
		public OfficeToPDFOptions SetDisplaySpeakerNotes(DisplaySpeakerNotes value)
		{
			this.mDict.PutNumber("DisplaySpeakerNotes", (int)value);
			return this;
		}

		public double GetExcelDefaultCellBorderWidth()
		{
			var obj = this.mDict.FindObj("ExcelDefaultCellBorderWidth");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			return 0.0;
		}

		/// <summary>
		/// Specifies a value for the default width of the cell border to apply to cells that have a border
		/// with a size smaller than the default. Setting this value overrides the setting in the document
		/// metadata. The default value is 0.0.
		/// </summary>
		public OfficeToPDFOptions SetExcelDefaultCellBorderWidth(double value)
		{
			this.mDict.PutNumber("ExcelDefaultCellBorderWidth", value);
			return this;
		}

		/// <summary>
		/// The stored number is truncated to int on read. When nothing is stored the result is 0.
		/// </summary>
		public int GetExcelMaxAllowedCellCount()
		{
			var obj = this.mDict.FindObj("ExcelMaxAllowedCellCount");
			if (obj != null && !obj.IsNull())
				return (int)obj.GetNumber();

			return 0;
		}

		/// <summary>
		/// Specifies the maximum number of cells per worksheet allowed for an Excel file.
		/// </summary>
		/// <remarks>
		/// The default value is 0.
		/// </remarks>
		public OfficeToPDFOptions SetExcelMaxAllowedCellCount(int value)
		{
			// The int is widened to a number when stored, so any int value round-trips exactly
			// through the getter.
			this.mDict.PutNumber("ExcelMaxAllowedCellCount", value);
			return this;
		}

		/// <summary>
		/// Text options fall back to an empty string, so callers cannot tell an unset value from an
		/// explicitly stored empty string.
		/// </summary>
		public string GetFileNameFieldOverride()
		{
			var obj = this.mDict.FindObj("FileNameFieldOverride");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// This is a string used to override the file name field that will appear in the document.
		/// </summary>
		public OfficeToPDFOptions SetFileNameFieldOverride(string value)
		{
			// The string is stored as PDF text under this key. There is no null check on value
			// before the call.
			this.mDict.PutText("FileNameFieldOverride", value);
			return this;
		}

		public bool GetHideTotalNumberOfPages()
		{
			var obj = this.mDict.FindObj("HideTotalNumberOfPages");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Controls whether the total number of pages in the document is included in the page identifier on each page.
		/// </summary>
		public OfficeToPDFOptions SetHideTotalNumberOfPages(bool value)
		{
			this.mDict.PutBool("HideTotalNumberOfPages", value);
			return this;
		}

		/// <summary>
		/// Defaults to true, so bookmarks are included unless explicitly disabled.
		/// </summary>
		public bool GetIncludeBookmarks()
		{
			var obj = this.mDict.FindObj("IncludeBookmarks");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return true;
		}

		/// <summary>
		/// Enum bookmarks in the document and use them to create the outline ("bookmarks") of the PDF.
		/// </summary>
		public OfficeToPDFOptions SetIncludeBookmarks(bool value)
		{
			this.mDict.PutBool("IncludeBookmarks", value);
			return this;
		}

		public bool GetIncrementalSave()
		{
			var obj = this.mDict.FindObj("IncrementalSave");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Enable or disable incremental saving of OfficeToPDF conversion results.
		/// </summary>
		public OfficeToPDFOptions SetIncrementalSave(bool value)
		{
			this.mDict.PutBool("IncrementalSave", value);
			return this;
		}
		public string GetLayoutResourcesPluginPath()
		{
			var obj = this.mDict.FindObj("LayoutResourcesPluginPath");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Set the path to a layout resources plugin.
		/// </summary>
		public OfficeToPDFOptions SetLayoutResourcesPluginPath(string value)
		{
			this.mDict.PutText("LayoutResourcesPluginPath", value);
			return this;
		}

		public string GetLocale()
		{
			var obj = this.mDict.FindObj("Locale");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Forces the program to use the specified locale when performing the PDF conversion.
		/// </summary>
		/// <remarks>For example, setting "Locale":"cs-CZ" will force the converter to apply Czech culture to the processing.
		/// If this option is not specified, the default system locale will be used.</remarks>
		public OfficeToPDFOptions SetLocale(string value)
		{
			this.mDict.PutText("Locale", value);
			return this;
		}

		/// <summary>
		/// Reading returns the stored text as is. When no password has been set, the getter returns
		/// an empty string.
		/// </summary>
		public string GetPassword()
		{
			var obj = this.mDict.FindObj("Password");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Set password to be used for document open.
		/// </summary>
		public OfficeToPDFOptions SetPassword(string value)
		{
			this.mDict.PutText("Password", value);
			return this;
		}

		public string GetResourceDocPath()
		{
			var obj = this.mDict.FindObj("ResourceDocPath");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// The path to a resource document.
		/// </summary>
		public OfficeToPDFOptions SetResourceDocPath(string value)
		{
			this.mDict.PutText("ResourceDocPath", value);
			return this;
		}

		public bool GetShowExcelGridlines()
		{
			var obj = this.mDict.FindObj("ShowExcelGridlines");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Controls whether to display Excel gridlines in the PDF output.
		/// </summary>

		public OfficeToPDFOptions SetShowExcelGridlines(bool value)
		{
			this.mDict.PutBool("ShowExcelGridlines", value);
			return this;
		}
		public string GetSmartSubstitutionPluginPath()
		{
			var obj = this.mDict.FindObj("SmartSubstitutionPluginPath");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Set the path to a smart substitution plugin.
		/// </summary>
		public OfficeToPDFOptions SetSmartSubstitutionPluginPath(string value)
		{
			this.mDict.PutText("SmartSubstitutionPluginPath", value);
			return this;
		}

		/// <summary>
		/// Whether to include structure tags.
		/// </summary>
		public enum StructureTagLevel
		{
			/// <summary>
			/// Structure tags are included.
			/// </summary>
			e_default = 0,
			/// <summary>
			/// Structure tags are not included in the output PDF.
			/// </summary>
			e_none = 1,
		};

		/// <summary>
		/// The key is "structure_tag_level", in lower snake case unlike every other key in this
		/// class. Any code reading the dictionary directly must use this exact spelling.
		/// </summary>
		public StructureTagLevel GetStructureTagLevel()
		{
			var obj = this.mDict.FindObj("structure_tag_level");
			if (obj != null && !obj.IsNull())
				return ((StructureTagLevel)obj.GetNumber());

			return StructureTagLevel.e_default;
		}
		/// <summary>
		/// Whether to include structure tags in the converted document.
		/// </summary>
		/// <remarks>
		/// Choosing the former results in some added cost to performance and an increase in the size of the output PDF.
		/// </remarks>
		public OfficeToPDFOptions SetStructureTagLevel(StructureTagLevel value)
		{
			// The setter must write the same key spelling the getter reads, or stored values would
			// never be found.
			this.mDict.PutNumber("structure_tag_level", (int)value);
			return this;
		}

		/// <summary>
		/// The left delimiter defaults to "{{" and the right one defaults to "}}". With both
		/// defaults, a token looks like "{{name}}".
		/// </summary>
		public string GetTemplateLeftDelimiter()
		{
			var obj = this.mDict.FindObj("TemplateLeftDelimiter");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "{{";
		}

		/// <summary>
		/// Specifies an override for the default (left) delimiter symbol used by the template processing code.
		/// </summary>
		/// <remarks>
		/// The default delimiter is "{{" which when combined with the default right delimiter "}}" would cause the processor
		///  to look to replace the token "{{[parameter name]}}".
		/// </remarks>
		public OfficeToPDFOptions SetTemplateLeftDelimiter(string value)
		{
			this.mDict.PutText("TemplateLeftDelimiter", value);
			return this;
		}

		public string GetTemplateParamsJson()
		{
			var obj = this.mDict.FindObj("TemplateParamsJson");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}
		/// <summary>
		/// Set a stringified JSON dictionary containing token/value pairs to be used for token substitution during Office-to-PDF conversion.
		/// </summary>
		public OfficeToPDFOptions SetTemplateParamsJson(string value)
		{
			this.mDict.PutText("TemplateParamsJson", value);
			return this;
		}

		/// <summary>
		/// This default is the closing counterpart of GetTemplateLeftDelimiter's "{{". Changing
		/// only one of the two changes which tokens match.
		/// </summary>
		public string GetTemplateRightDelimiter()
		{
			var obj = this.mDict.FindObj("TemplateRightDelimiter");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "}}";
		}

		/// <summary>
		/// Sets the right delimiter used by the template substitution code, if present, to override
		/// the default "}}".
		/// </summary>
		public OfficeToPDFOptions SetTemplateRightDelimiter(string value)
		{
			this.mDict.PutText("TemplateRightDelimiter", value);
			return this;
		}

		public bool GetTemplateStrictMode()
		{
			var obj = this.mDict.FindObj("TemplateStrictMode");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Controls whether the template processing runs in strict mode.
		/// </summary>
		/// <remarks>
		/// If not present the default is false.
		/// </remarks>
		public OfficeToPDFOptions SetTemplateStrictMode(bool value)
		{
			this.mDict.PutBool("TemplateStrictMode", value);
			return this;
		}

		/// <summary>
		/// This option controls updating of fields that need values to be recalculated for static rendering, such as page number,
		/// number of pages, dates and times.
		/// </summary>
		public enum UpdateDynamicFields
		{
			/// <summary>
			/// Update all dynamic fields.
			/// </summary>
			e_update_all = -1,
			/// <summary>
			/// Do not update these fields.
			/// </summary>
			e_update_none = 0,
			/// <summary>
			/// Update only those fields that are initialized with document properties that may affect their value.
			/// </summary>
			e_update_doc_props = 1,
		};

		/// <summary>
		/// Get the flag that controls how dynamic fields in the source document will be rendered in the output document.
		/// </summary>
		public UpdateDynamicFields GetUpdateDynamicFields()
		{
			// The stored number may be -1 for e_update_all, so the cast must allow negative
			// values.
			var obj = this.mDict.FindObj("UpdateDynamicFields");
			if (obj != null && !obj.IsNull())
				return ((UpdateDynamicFields)obj.GetNumber());

			// When unset, the default is e_update_none (0), so dynamic fields are rendered as
			// static text.
			return UpdateDynamicFields.e_update_none;
		}
		/// <summary>
		/// Set the predefined value of dynamic field update flag which indicates how a field may function in the output document.
		/// </summary>
		/// <remarks>
		/// If set to e_update_none, the dynamic field is simply rendered as static text.
		/// </remarks>
		public OfficeToPDFOptions SetUpdateDynamicFields(UpdateDynamicFields value)
		{
			// Casting e_update_all stores -1.
			this.mDict.PutNumber("UpdateDynamicFields", (int)value);
			return this;
		}

		/// <summary>
		/// Get a flag to indicate whether tables of contents should be updated at conversion time.
		/// </summary>
		/// <remarks>
		/// The default value of this option is <b>False</b>.
		/// </remarks>
		public bool GetUpdateTableOfContents()
		{
			var obj = this.mDict.FindObj("UpdateTableOfContents");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}
		/// <summary>
		/// Set the flag to indicate whether tables of contents should be updated at conversion time.
		/// </summary>
		public OfficeToPDFOptions SetUpdateTableOfContents(bool value)
		{
			this.mDict.PutBool("UpdateTableOfContents", value);
			return this;
		}
	} // end of class OfficeToPDFOptions
} // end of Namespace
