/*
 * Open loads a diagram from the download stream. SaveToFile renders it to PDF in memory, passes
 * that stream and the target path to postProcessPDF, then closes. A failure in either step goes to
 * handleException and returns false.
 */
using System;
using System.IO;
using Aspose.Diagram;
using MFilesAPI;

namespace CyviRel.DocUtils
{
	public class DiagramDocument : MFDocument
	{
		Diagram _diagram;

		public DiagramDocument() : base()
		{ }

		public override bool Open()
		{
			try
			{
				if(_open)
					throw new Exception("The document is already open.");

				_diagram = new Diagram(DownloadStream);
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
				using(var memStream = new MemoryStream())
				{
					_diagram.Save(memStream, SaveFileFormat.PDF);
					postProcessPDF(memStream, path);
				}

				Close();
				return true;
			}
			catch(Exception e)
			{
				Close();
				handleException(e);
				return false;
			}
		}
	}
}
