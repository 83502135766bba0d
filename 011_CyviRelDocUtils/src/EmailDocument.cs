/*
 * Converts an email to PDF. Open picks load options from the file extension and loads the message.
 * SaveToFile writes it as MHTML, reloads that with Aspose.Words, renders PDF into a second memory
 * stream, and passes it with the target path to postProcessPDF.
 */
using System;
using System.IO;
using Aspose.Email;
using MFilesAPI;

namespace CyviRel.DocUtils
{
	public class EmailDocument : MFDocument
	{
		MailMessage _message;

		public EmailDocument() : base()
		{}

		public override bool Open()
		{
			try
			{
				if(_open)
					throw new Exception("The document is already open.");

				// The extension is lowercased so "MSG" and "msg" both match; any extension other
				// than msg, eml or emlx leaves loadOptions null.
				string ext = File.Extension.ToLower();
				LoadOptions loadOptions = null;

				if (ext == "msg")
					loadOptions = new MsgLoadOptions();
				else if( ext == "eml" )
					loadOptions = new EmlLoadOptions();
				else if( ext == "emlx" )
					loadOptions = new EmlxLoadOptions();

				_message = MailMessage.Load(this.DownloadStream, loadOptions);

				_open = true;
			}
			catch(Exception e)
			{
				handleException(e);
				return false;
			}
			return true;
		}

		public override void UpdateProperties(PropertyValues properties)
		{}

		public override bool SaveToFile(string path)
		{
			try
			{
				using (var memStreamWithoutProperties = new MemoryStream())
				{
					_message.Save(memStreamWithoutProperties, SaveOptions.DefaultMhtml);

					// Save leaves the stream positioned at its end, so it is rewound before
					// Aspose.Words reads it.
					memStreamWithoutProperties.Position = 0;

					//Create the document from email stream.
					var loadOptions = new Aspose.Words.Loading.LoadOptions() {LoadFormat = Aspose.Words.LoadFormat.Mhtml};
					var doc = new Aspose.Words.Document(memStreamWithoutProperties, loadOptions);
					using (var memStreamWithProperties = new MemoryStream())
					{
						Aspose.Words.Saving.PdfSaveOptions saveOptions = new Aspose.Words.Saving.PdfSaveOptions
						{
							SaveFormat = Aspose.Words.SaveFormat.Pdf
						};

						doc.Save(memStreamWithProperties, saveOptions);

						postProcessPDF(memStreamWithProperties, path);
					}
				}

				// Clean up
				Close();
				return true;
			}
			catch(Exception e)
			{
				// Close runs before handleException, so cleanup still happens when handleException
				// throws.
				Close();
				handleException(e);
				return false;
			}
		}
	}
}
