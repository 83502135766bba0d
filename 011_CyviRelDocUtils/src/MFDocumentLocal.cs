using System;
using System.Collections.Generic;

using MFilesAPI;
using System.Runtime.InteropServices;
using System.IO;
using Aspose.Pdf.Forms;
using System.Drawing;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// Represents a local document with an Aspose-based file format. This class is the base for other document conversion classes.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public abstract class MFDocumentLocal
	{
		/// <summary>
		/// Open state.
		/// </summary>
		protected internal bool _open = false;
		/// <summary>
		/// Indicates whether the any exception to halt execution, and re-throw to the caller.
		/// </summary>
		bool _throwExs = true;
		/// <summary>
		/// Keeps the last error in errorMessage + errorStackTrace format.
		/// </summary>
		string _err = "";

		/// <summary>
		/// Stamps collect here and are applied only when the PDF is post-processed on save.
		/// </summary>
		MFStamps m_stamps = new MFStamps();
		protected DigitalSignature _digSig;

		protected MFDocumentLocal()
		{
		}

		/// <summary>
		/// Opens the document for programmatic access.
		/// </summary>
		public abstract bool Open();

		/// <summary>
		/// Saves the document to the given file.
		/// </summary>
		public abstract bool SaveToFile(string path);

		#region PROPERTIES
		/// <summary>
		/// Returns the path of local file.
		/// </summary>
		protected string LocalPath { get; set; }
		/// <summary>
		/// Returns flag of open state.
		/// </summary>
		public bool IsOpen
		{
			get
			{
				return _open;
			}
		}
		/// <summary>
		/// Setting if the file converting thrills the exceptions.
		/// </summary>
		public bool ThrowExceptions
		{
			get
			{
				return _throwExs;
			}
			set
			{
				_throwExs = value;
			}
		}
		/// <summary>
		/// Returns the error message of file convertion exception.
		/// </summary>
		public string LastError
		{
			get
			{
				return _err;
			}
		}
		/// <summary>
		/// Returns the DigitalSignature dependency object.
		/// </summary>
		public DigitalSignature DigitalSignature
		{
			get
			{
				// Created on first access so callers can set certificate fields without a null
				// check.
				if (this._digSig == null)
				{
					this._digSig = new DigitalSignature();
				}
				
				return this._digSig;
			}
		}

		internal MFStamps Stamps 
		{
			get { return m_stamps; }
		}
		#endregion

		/// <summary>
		/// Adds a stamp with the given text to the MFDocument.
		/// </summary>
		public void AddStamp(string text, float x, float y, float rotation, string fontName, int fontSize, string fontColor)
		{
			// The short forms pass empty anchors, null pages (all pages) and background placement.
			AddStampEx(text, x, y, rotation, fontName, fontSize, fontColor, null, true);
		}

		/// <summary>
		/// Adds a stamp with the given text to the MFDocument.
		/// </summary>
		public void AddStampEx(string text, float x, float y, float rotation, string fontName, int fontSize, string fontColor, string pages, bool onBackground)
		{
			AddStampWithAnchors(text, "", x, "", y, rotation, fontName, fontSize, fontColor, pages, onBackground);
		}

		/// <summary>
		/// Adds a stamp with the given text to the MFDocument.
		/// </summary>
		public void AddStampWithAnchors(string text, string horizontalAnchor, float x, string verticalAnchor, float y, float rotation, string fontName, int fontSize, string fontColor, string pages, bool onBackground, int opacity = 100, bool embed = false)
		{
			try
			{
				// Must precede adding the stamp so a PDF/A document can be modified.
				PrepareForModifications();
				Stamps.AddStampEx(text, horizontalAnchor, x, verticalAnchor, y, rotation, fontName, fontSize, fontColor, pages, onBackground, opacity, embed);
			}
			catch(Exception e)
			{
				handleException(e);
			}
		}

		/// <summary>
		/// Adds a page number to the current page of the document with the given options.
		/// </summary>
		public void AddPageNumberWithAnchors(string format, string horizontalAnchor, float x, string verticalAnchor, float y, float rotation, string fontName, int fontSize, string fontColor, string pages, bool onBackground, int opacity = 100, bool embed = false)
		{
			try
			{
				PrepareForModifications();
				Stamps.AddPageNumber(format, horizontalAnchor, x, verticalAnchor, y, rotation, fontName, fontSize, fontColor, pages, onBackground, opacity, embed);
			}
			catch(Exception e)
			{
				handleException(e);
			}
		}

		/// <summary>
		/// Adds an image stamp to the MFDocument at the specified position and with the specified rotation.
		/// </summary>
		public void AddImageStamp(string imgPath, float x, float y, float rotation)
		{
			AddImageStampEx(imgPath, x, y, rotation, null, true, 100);
		}

		/// <summary>
		/// Adds an image stamp to the MFDocument at the specified position and with the specified rotation.
		/// </summary>
		public void AddImageStampEx(string imgPath, float x, float y, float rotation, string pages, bool onBackground, int opacity = 100)
		{
			AddImageStampWithAnchors(imgPath, "", x, "", y, rotation, pages, onBackground, opacity);
		}

		/// <summary>
		/// Adds an image stamp to the MFDocument at the specified position and with the specified rotation.
		/// </summary>
		public void AddImageStampWithAnchors(string imgPath, string horizontalAnchor, float x, string verticalAnchor, float y, float rotation, string pages, bool onBackground, int opacity = 100, float printWidth = 0, float printHeight = 0)
		{
			try
			{
				PrepareForModifications();
				m_stamps.AddImageStampEx(imgPath, horizontalAnchor, x, verticalAnchor, y, rotation, pages, onBackground, opacity, printWidth, printHeight);
			}
			catch(Exception e)
			{
				handleException(e);
			}
		}

		/// <summary>
		/// Save the document locally.
		/// </summary>
		/// <returns></returns>
		public virtual bool Save()
		{
			// save() passes on SaveToFile's result, so a failed save returns false when
			// exceptions are off.
			try
			{
				return save();
			}
			catch(Exception e)
			{
				handleException(e);
				return false;
			}
		}

		/// <summary>
		/// Dispose of unmanaged resources.
		/// </summary>
		public virtual void Close()
		{
			try
			{
				// Clean up temp files.
				foreach (var tmpFile in _tmpFiles)
				{
					File.Delete(tmpFile);
				}

				_open = false;
			}
			catch (Exception e)
			{
				handleException(e);
			}
		}

		protected virtual void PrepareForModifications()
		{}

		/// <summary>
		/// Deletes temp files, records the error in LastError, then rethrows only when
		/// ThrowExceptions is set; otherwise the caller sees just a false result.
		/// </summary>
		protected internal virtual void handleException(Exception e)
		{
			// Cleanup tmp files.
			for (int i = 0; i < _tmpFiles.Count; i++)
			{
				try
				{
					// Delete errors are ignored so cleanup cannot hide the original exception.
					File.Delete(_tmpFiles[i]);
				}
				catch
				{ 
				}
			}

			_tmpFiles.Clear();
			_err = e.Message + "\n\n" + e.StackTrace;

			if (_throwExs)
			{
				// COM errors are wrapped in MFilesException for callers of the M-Files API.
				if (e is System.Runtime.InteropServices.COMException)
				{
					throw new MFilesException("MFDocUtils Document Exception", e as System.Runtime.InteropServices.COMException);
				}
				else
				{
					throw e; 
				}

			}
		}

		/// <summary>
		/// Overwrites/saves the local file.
		/// </summary>
		/// <returns></returns>
		protected internal virtual bool save()
		{
			return SaveToFile(this.LocalPath);
		}

		#region PRIVATE METHODS

		[ComVisible(false)]
		protected internal bool postProcessPDF(Stream pdfInStream, Stream pdfOutStream)
		{
			//Check if there are any stamps to apply.
			if (m_stamps.HasStamps)
				m_stamps.ApplyToPdf(pdfInStream);

			// Sign PDF file with digital signature.
			if (!String.IsNullOrEmpty(this.DigitalSignature.Certificate))
			{
				using (FileStream fileStream = new FileStream(_digSig.Certificate, FileMode.Open, FileAccess.Read))
				{ 
					var signature = new PKCS7Detached(fileStream, _digSig.Password);
					signature.Reason = _digSig.Reason;
					signature.Location = _digSig.Location;
					signature.Date = System.DateTime.Now;
					
					using (var signer = new Aspose.Pdf.Facades.PdfFileSignature())
					{
						signer.BindPdf(pdfInStream);
						// Signs page 1 with an empty rectangle, giving a signature that has no
						// visible appearance.
						signer.Sign(1, false, Rectangle.Empty, signature);
						signer.Save(pdfOutStream);
					}
				}
			}
			else
			{
				// Without signing, the input is rewound and copied whole to the output.
				pdfInStream.Seek(0, SeekOrigin.Begin);
				pdfInStream.CopyTo(pdfOutStream);
			}

			return true;
		}

		/// <summary>
		/// Temp files
		/// </summary>
		List<string> _tmpFiles = new List<string>();

		#endregion
	}
}
