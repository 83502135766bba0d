using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Aspose.Pdf.Facades;
using Aspose.Pdf;
using System.IO;
using Aspose.Pdf.Annotations;
using Aspose.Pdf.Text;
using Aspose.Pdf.Forms;
using System.Runtime.InteropServices;
using System.CodeDom;
using System.Text.RegularExpressions;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// PDF wrapper that applies open-view settings, privileges, stamps, signature and PDF version
	/// on save.
	/// </summary>
	public class PdfDocumentLocal : MFDocumentLocal
	{
		/// <summary>
		/// Aspose.PDF document.
		/// </summary>
		Aspose.Pdf.Document _doc;

		/// <summary>
		/// Aspose.PDF document, if you bypass Open()
		/// </summary>
		Aspose.Pdf.Document Document
		{
			get { return _doc; }
		}

		#region PDF Properties

		/// <summary>
		/// Returns the number of pages in the document, for enumeration. 
		/// </summary>
		public int PageCount
		{
			get
			{
				return _doc.Pages.Count;
			}
		}

		/// <summary>
		/// Save in the document with 'fast web access' optimization.
		/// </summary>
		bool _fastWebView;

		/// <summary>
		/// Save in the document with 'fast web access' optimization.
		/// </summary>
		public bool FastWebView
		{
			get { return _fastWebView; }
			set { _fastWebView = value; }
		}

		/// <summary>
		/// The file format of the PDF.
		/// </summary>
		PdfFormat _pdfFormat;

		/// <summary>
		/// The file format of the PDF.
		/// </summary>
		public PdfFormat PdfFormat
		{
			get { return _pdfFormat; }
			set { _pdfFormat = value; }
		}

		/// <summary>
		/// Privilege.
		/// </summary>
		DocumentPrivilege _privilege;

		/// <summary>
		/// Privilege.
		/// </summary>
		public DocumentPrivilege Privilege
		{
			get { return _privilege; }
			set { _privilege = value; }
		}

		/// <summary>
		/// Sets/gets the document open zoom level.
		/// </summary>
		double _openZoomLevel;

		/// <summary>
		/// Sets/Gets the selected navigation behavior
		/// </summary>
		ExplicitDestinationType _openZoomMode;

		/// <summary>
		/// Sets/Gets the selected navigation behavior
		/// </summary>
		public ExplicitDestinationType OpenToZoomMode
		{
			get { return _openZoomMode; }
			set { _openZoomMode = value; }
		}

		/// <summary>
		/// Sets/gets the document open zoom level.
		/// </summary>
		public double OpenToZoomLevel
		{
			get
			{
				// Zero means unset, so it reads as 100 percent zoom.
				if (_openZoomLevel == 0)
					_openZoomLevel = 1.0;
				
				return _openZoomLevel; 
			}
			set 
			{ 
				// Negative zoom is stored as its absolute value.
				_openZoomLevel = Math.Abs(value); 
			}
		}

		/// <summary>
		/// Sets/Gets the page number which should be displayed when the document is opened.
		/// If not set, 1st page will be set 
		/// </summary>
		int _openToPage;

		/// <summary>
		/// Sets/Gets the page number which should be displayed when the document is opened.
		/// If not set, 1st page will be set 
		/// </summary>
		public int OpenToPage
		{
			get 
			{
				// Values below 1 read as page 1, so callers never get an invalid page.
				if (_openToPage < 1)
					_openToPage = 1;
				
				return _openToPage; 
			}
			set 
			{ 
				_openToPage = value; 
			}
		}

		#endregion

		/// <summary>
		/// Constructor
		/// </summary>
		public PdfDocumentLocal(string inputPath)
		{
			if (!System.IO.File.Exists(inputPath))
			{
				throw new Exception("The file in path not found.");
			}
			
			this.LocalPath = inputPath;

			// Defaults; OpenToZoomMode FitH uses only the page height as its parameter.
			this.FastWebView = false; // For web apps the file should opened in fast web view.
			this.PdfFormat = PdfFormat.v_1_4;
			this.Privilege = null;
			this.OpenToZoomMode = ExplicitDestinationType.FitH;
			this.OpenToPage = 1;
		}

		protected override void PrepareForModifications()
		{
			// Stamping a PDF/A file would break compliance, so it is removed first; Convert can
			// restore a PDF/A format on save.
			if (_doc.IsPdfaCompliant)
				_doc.RemovePdfaCompliance();
		}

		/// <summary>
		/// This method open the MFDocument for programmatic access.
		/// </summary>
		/// <returns></returns>
		public override bool Open()
		{
			try
			{
				_doc = new Aspose.Pdf.Document(LocalPath);
				_open = true;
			}
			catch (Exception e)
			{
				handleException(e);
				return false;
			}

			return true;
		}

		/// <summary>
		///  [Only for NET internal use.] Open the MFDocument for programmatic access using already open document.
		/// </summary>
		/// <param name="pdf"></param>
		[ComVisible(false)]
		public void InitializeWithPdf(Aspose.Pdf.Document pdf)
		{
			_doc = pdf;
			_open = true;
		}

		#region PUBLIC MFDocument METHODS
		/// <summary>
		/// Save the MFDocument to file.
		/// </summary>
		/// <param name="path"></param>
		/// <returns></returns>
		public override bool SaveToFile(string path)
		{
			var inMemoryStream = new MemoryStream();
			var pdfMemStream = new MemoryStream();
			try
			{
				// Clamped to 1..Count; e.g. OpenToPage 9 on a 5-page file opens page 5.
				int index = Math.Min(Math.Max(1, this.OpenToPage), _doc.Pages.Count);
				
				// Get Page Height
				Page page = _doc.Pages[index];
				
				// Create object to specify zoom
				double[] zoomSettings = new double[3];
				
				// If "Zoom" is selected then 3 values need to be used as zoom parameters
				if (OpenToZoomMode == ExplicitDestinationType.XYZ)
				{
					// XYZ takes left, top and zoom; top equal to page height shows the page from
					// its top edge.
					zoomSettings[0] = 0;
					zoomSettings[1] = page.Rect.Height;
					zoomSettings[2] = OpenToZoomLevel;
				}

				// Only need height value if FitHorizontal selected i.e. horizontal positioning
				if (OpenToZoomMode == ExplicitDestinationType.FitH)
				{
					zoomSettings[0] = page.Rect.Height;
				}
				
				// Create GoTo action to specify page number and zoom settings in GoToAction
				GoToAction action = new GoToAction(page, OpenToZoomMode, zoomSettings);
				
				// Set open action
				_doc.OpenAction = action;

				// Setup the privilege
				SetPrivilege(Privilege);

				// Fast web view
				if (FastWebView)
					_doc.Optimize();

				// Digital signature was set in MFDocumentLocal.DigitalSignature.Certificate
				if (!String.IsNullOrEmpty(this.DigitalSignature.Certificate))
				{
					// Convert to defined pdf format.
					Convert(_doc, this.PdfFormat);
				}

				// Save to memory stream
				_doc.Save(inMemoryStream);

				// Make sure the memory stream has all the changes applied & perhaps sign it.
				postProcessPDF(inMemoryStream, pdfMemStream);

				// Signed need only save, otherwise PDF will be broken in digital signature does not match
				if (!String.IsNullOrEmpty(this.DigitalSignature.Certificate))
				{
					// Convert to the pdf file
					pdfMemStream.Seek(0, SeekOrigin.Begin);
					// A signed stream is written byte for byte; reloading and saving it would
					// alter the signed bytes and break the signature.
					using (FileStream file = File.Create(path))
					{
						pdfMemStream.CopyTo(file);
					}
				}
				else // Create a document and perhaps do down-convert.
				{
					// Unsigned output is reloaded so optimization and version conversion act on
					// the stamped result.
					using (Document convertDoc = new Document(pdfMemStream))
					{
						if (_fastWebView)
							convertDoc.Optimize();

						// Convert to defined pdf format.
						Convert(convertDoc, this.PdfFormat);

						// Save
						convertDoc.Save(path);
					}					
				}

				return true;
			}
			catch (Exception e)
			{
				handleException(e);
				return false;
			}
			finally
			{
				inMemoryStream.Close();
				pdfMemStream.Close();
			}
		}

		/// <summary>
		/// Close the MFDocument.
		/// </summary>
		public override void Close()
		{
			base.Close();
			try
			{
				_doc = null;
			}
			catch (Exception err)
			{
				handleException(err);
			}
		}
		#endregion Public MFDocument Methods


		#region PUBLIC PDF METHODS
		/// <summary>
		/// Assigns a DocumentPrivilege for PDF file. Specify the properties to assign security privileges to the file. 
		/// </summary>
		/// <param name="privilege">Like new DocumentPrivilege.ForbidAll()</param>
		public void SetPrivilege(DocumentPrivilege privilege)
		{
			if (privilege != null)
			{
				// Any withheld right triggers encryption with an empty user password, so the file
				// opens freely but rights are enforced.
				if (!privilege.AllowAssembly || !privilege.AllowCopy ||
					!privilege.AllowDegradedPrinting || !privilege.AllowFillIn ||
					!privilege.AllowModifyAnnotations || !privilege.AllowModifyContents ||
					!privilege.AllowPrint || !privilege.AllowScreenReaders)
				{
					// Set new privilege
					_doc.Encrypt(string.Empty, "<owner-password>", privilege, CryptoAlgorithm.AESx256, false);
					return;
				}
			}

			// A null or fully permissive privilege decrypts instead, removing any existing
			// restrictions.
			_doc.Decrypt(); // Full access
		}

		/// <summary>
		/// Converts this Document to specified PDF file format. (document is converted to required format)
		/// </summary>
		/// <param name="version">Such "1.7"</param>
		public static void Convert(Document pdf, string version)
		{
			// Anything other than 1.4 to 1.6, including null, falls back to 1.7.
			var pdfFormat = PdfFormat.v_1_7;
			if (version == "1.4") pdfFormat = PdfFormat.v_1_4;
			if (version == "1.5") pdfFormat = PdfFormat.v_1_5;
			if (version == "1.6") pdfFormat = PdfFormat.v_1_6;
			if (version == "1.7") pdfFormat = PdfFormat.v_1_7;

			Convert(pdf, pdfFormat);
		}

		/// <summary>
		/// Converts this Document to specified PDF file format. (image-based PDFs cannot be converted, the document is converted and flags set)
		/// </summary>
		public static void Convert(Document pdf, PdfFormat pdfFormat)
		{
			// Only plain versions are compared, so a PDF/A or PDF/X target is never skipped here.
			string currentVersion = pdf.Version;

			// No-conversion required
			if ((currentVersion == "1.4" && pdfFormat == PdfFormat.v_1_4) ||
				(currentVersion == "1.5" && pdfFormat == PdfFormat.v_1_5) ||
				(currentVersion == "1.6" && pdfFormat == PdfFormat.v_1_6) ||
				(currentVersion == "1.7" && pdfFormat == PdfFormat.v_1_7))
			{
				return; // Conversion not required
			}

			// Conversion rules

			// PDF/A-1b and 1a go to PDF 1.4.
			if ((pdfFormat == PdfFormat.PDF_A_1B || pdfFormat == PdfFormat.PDF_A_1A)&& currentVersion != "1.4")
			{
				// PDF/A and PDF/X targets first bring the file to their base version, then convert
				// to the target below.
				ConvertImpl(pdf, PdfFormat.v_1_4);
			}

			// PDF/A-2b, PDF/A-2a goes to PDF 1.7.
			if ((pdfFormat == PdfFormat.PDF_A_2B || pdfFormat == PdfFormat.PDF_A_2A) && currentVersion != "1.7")
			{
				ConvertImpl(pdf, PdfFormat.v_1_7);
			}

			// PDF/A-3a, goes to PDF 1.7.
			if ((pdfFormat == PdfFormat.PDF_A_3B || pdfFormat == PdfFormat.PDF_A_3A) && currentVersion != "1.7")
			{
				ConvertImpl(pdf, PdfFormat.v_1_7);
			}
			
			// PDF/X goes to PDF 1.4.
			if (pdfFormat == PdfFormat.PDF_X_1A || pdfFormat == PdfFormat.PDF_X_3)
			{
				if (currentVersion != "1.4")
				{
					ConvertImpl(pdf, PdfFormat.v_1_4);
				}
			}

			// Set cross-ref gaps allowance
			if (pdfFormat == PdfFormat.PDF_A_1A
				|| pdfFormat == PdfFormat.PDF_A_1B
				|| pdfFormat == PdfFormat.PDF_A_2A
				|| pdfFormat == PdfFormat.PDF_A_2B
				|| pdfFormat == PdfFormat.PDF_A_2U
				|| pdfFormat == PdfFormat.PDF_A_3A
				|| pdfFormat == PdfFormat.PDF_A_3B
				|| pdfFormat == PdfFormat.PDF_A_3U)
			{
				// PDF/A requires a contiguous cross-reference table, so gaps are disallowed before
				// conversion.
				pdf.IsXrefGapsAllowed = false;
			}

			// Perform conversion
			ConvertImpl(pdf, pdfFormat);
		}

		/// <summary>
		/// Returns a list of locations found with given Capture Expression.
		/// </summary>
		/// <param name="captureExpression">Regex captureExpression such as "(?&lt;text&gt;.+?)".</param>
		/// <param name="textFormattingMode">Pure | Raw</param>
		/// <returns></returns>
		public ICapturedMatches CaptureText(string captureExpression, string textFormattingMode)
		{
			// Text is matched per page, so a pattern never matches across a page boundary.
			var placeholderRe = new Regex(captureExpression);
			var capturedMatches = new List<Match>();

			var mode = GetTextFormattingMode(textFormattingMode);
			foreach(var page in this.Document.Pages)
			{
				// A new absorber for each page keeps one page's text from leaking into the next
				// match.
				var absorber = new Aspose.Pdf.Text.TextAbsorber(new Aspose.Pdf.Text.TextExtractionOptions(mode));
				page.Accept(absorber);
				var text = absorber.Text;

				var matches = placeholderRe.Matches(text);
				capturedMatches.AddRange(matches.Cast<Match>().Where(m => m.Success));
			}

			var result = new CapturedMatches(capturedMatches);
			return result;
		}

		/// <summary>
		/// Performs a text replacement in this PDF document using the given replacer.
		/// </summary>
		/// <param name="replacer">Find and replace &lt;string, string&gt; dictionary.</param>
		/// <param name="placholderCaptureExpression">Regex captureExpression such as "(?&lt;placeholder&gt;\[\[[0-z]+?\]\])".</param>
		public void ReplaceTextWithDictionaryWithCaptureExpression(object replacer, string placholderCaptureExpression)
		{
			// For scripting layer compatibility:
			ReplaceTextWithDictionaryWithCaptureExpression((IDictionaryTextReplacer)replacer, placholderCaptureExpression);
		}

		/// <summary>
		/// Performs a text replacement in this PDF document using the given replacer.
		/// </summary>
		/// <param name="replacer">Interface to find keys or placeholders and get their replacements.</param>
		/// <param name="placholderCaptureExpression">Regex captureExpression such as "(?&lt;placeholder&gt;\[\[[0-z]+?\]\])".</param>
		[ComVisible(false)]
		public void ReplaceTextWithDictionaryWithCaptureExpression(IDictionaryTextReplacer replacer, string placholderCaptureExpression)
		{
			foreach(var page in this.Document.Pages)
			{
				// Create text fragment absorber. Set regex to search for placeholders.
				TextFragmentAbsorber textAbsorber = new TextFragmentAbsorber(placholderCaptureExpression);
				// true makes the absorber treat the placeholder expression as a regex.
				textAbsorber.TextSearchOptions = new TextSearchOptions(true);  

				// Iterate over matches.
				page.Accept(textAbsorber);

				// Replace texts with replacer values.
				foreach (var textFragment in textAbsorber.TextFragments)
				{
					// Fragments whose key the replacer cannot extract are left unchanged.
					string placeholderOnly = replacer.GetKeyFromPlaceholder(textFragment.Text, placholderCaptureExpression);

					if (!String.IsNullOrEmpty(placeholderOnly))
					{
						string replacement = replacer.GetReplacement(placeholderOnly, textFragment.Text);
						// Text is set only when it differs, to avoid needless rewriting of
						// unchanged fragments.
						if (!textFragment.Text.Equals(replacement))
							textFragment.Text = replacement;
					}
				}
			}
		}

		public PdfAnnotations GetAllAnnotations()
		{
			var allAnno = new List<IPdfAnnotation>();

			foreach(var page in this.Document.Pages)
			{
				foreach(var anno in page.Annotations)
				{
					// Only widget annotations, such as form fields, are collected, with their
					// 1-based page number.
					var widgetAnno = anno as Aspose.Pdf.Annotations.WidgetAnnotation;
					if (widgetAnno != null)
					{
						allAnno.Add(new PdfAnnotation(page.Number, widgetAnno));
					}
				}
			}
			
			return new PdfAnnotations(allAnno);
		}

		#region PUBLIC APPLICATION PROGRAMMING INTERFACE
		/// <summary>
		/// Gets the width of the specified page in points (1/72th inch).
		/// </summary>
		public double GetPageWidth(int page)
		{
			// Page numbers are 1-based as in Aspose.Pdf; 0 or above Count throws.
			return _doc.Pages[page].Rect.Width;
		}

		/// <summary>
		/// Gets the height of the specified page in points (1/72th inch).
		/// </summary>
		public double GetPageHeight(int page)
		{
			return _doc.Pages[page].Rect.Height;
		}
		#endregion PUBLIC APPLICATION PROGRAMMING INTERFACE
		#endregion Public PDF Methods

		#region PRIVATE PDF METHODS

		/// <summary>
		/// Converts this Document to specified PDF file format. (img-based PDF cannot be converted)
		/// </summary>
		/// <param name="pdfFormat"></param>
		static void ConvertImpl(Aspose.Pdf.Document pdf, PdfFormat pdfFormat, int retry = 0)
		{
			try
			{
				using (MemoryStream stream = new MemoryStream())
				{
					// The converted output stream is discarded; Convert changes pdf itself.
					pdf.Convert(stream, pdfFormat, ConvertErrorAction.Delete);
					stream.Flush();
					stream.Dispose();
				}
			}
			catch (IndexOutOfRangeException e)
			{
				throw new Exception(
				 string.Format(
						"Unable to convert the document into {0} format due to incompatible conversion settings or features in the source document.",
						pdfFormat.ToString()), e);
			}
			catch (Exception ex)
			{
				// A failure with this message is retried up to twice, three tries in all; other
				// errors are wrapped with the target format.
				if (ex.Message.Contains("Error in the application") && retry < 2)
					ConvertImpl(pdf, pdfFormat, retry + 1);
				else
					throw new Exception(
						string.Format(
							"Unable to convert the document into {0} format due to incompatible conversion settings or features in the source document.",
							pdfFormat.ToString()), ex);
			}

		}

		static Aspose.Pdf.Text.TextExtractionOptions.TextFormattingMode GetTextFormattingMode(string textFormattingMode)
		{
			// Case and surrounding spaces are ignored; a null mode throws here.
			switch(textFormattingMode.Trim().ToLowerInvariant())
			{
				case "pure":
					return Aspose.Pdf.Text.TextExtractionOptions.TextFormattingMode.Pure;
				case "raw":
					return Aspose.Pdf.Text.TextExtractionOptions.TextFormattingMode.Raw;
				default:
					throw new System.ArgumentException(
						string.Format("Unknown text formatting mode {0}.", textFormattingMode));
			}
		}
		#endregion PRIVATE PDF METHODS


	}

}
