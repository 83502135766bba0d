using System;
using System.IO;
using System.Runtime.InteropServices;
using MFilesAPI;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// Represents a file of an object version in a vault. This class is the base for the document
	/// conversion classes that read their file from the vault; the caller sets Vault and File
	/// before Open, and saves the resulting PDF with SaveToFile.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public abstract class MFDocument : MFDocumentLocal
	{
		/// <summary>
		/// The file's content, read from the vault on first use.
		/// </summary>
		Stream _downloadStream;

		protected MFDocument()
		{
		}

		/// <summary>
		/// The vault that holds the file.
		/// </summary>
		public Vault Vault { get; set; }

		/// <summary>
		/// The file of the object version to convert.
		/// </summary>
		public ObjectFile File { get; set; }

		/// <summary>
		/// The file's content, downloaded from the vault on first use (and again once closed),
		/// rewound for each reader.
		/// </summary>
		protected Stream DownloadStream
		{
			get
			{
				if ((_downloadStream == null || !_downloadStream.CanSeek) && Vault != null && File != null)
				{
					string tmpPath = Path.GetTempFileName();
					try
					{
						Vault.ObjectFileOperations.DownloadFile(File.ID, File.Version, tmpPath);
						_downloadStream = new MemoryStream(System.IO.File.ReadAllBytes(tmpPath));
					}
					finally
					{
						System.IO.File.Delete(tmpPath);
					}
				}
				if (_downloadStream != null)
					_downloadStream.Seek(0, SeekOrigin.Begin);
				return _downloadStream;
			}
		}

		/// <summary>
		/// Writes the given properties into the document.
		/// </summary>
		public abstract void UpdateProperties(PropertyValues properties);

		/// <summary>
		/// Applies the stamps and the signature to the PDF and writes it to the given path.
		/// </summary>
		[ComVisible(false)]
		protected internal bool postProcessPDF(Stream pdfInStream, string path)
		{
			using (var pdfOutStream = System.IO.File.Create(path))
			{
				return postProcessPDF(pdfInStream, pdfOutStream);
			}
		}
	}
}
