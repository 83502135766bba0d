using System.Reflection;

using Aspose.Cells;
using Aspose.Pdf;
using Aspose.BarCode;
using Aspose.Words;
using Aspose.Slides;
using Aspose.Diagram;
using Aspose.Email;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// Licenses each Aspose library once from resources embedded in this assembly.
	/// </summary>
	public static class Initialize
	{
		/// <summary>
		/// Loads the Aspose licenses embedded in this assembly into the Aspose libraries.
		/// </summary>
		public static void LoadLicenses()
		{
			//Load Assembly
			Assembly assembly = Assembly.GetAssembly(typeof(Initialize));

			//Get Assembly Resource
			var licRes = typeof(CyviRel.DocUtils.Excel).Namespace + ".Aspose.Total.lic";
			// BarCode has its own license file; every other library shares the total license
			// resource.
			var bcRes = typeof(CyviRel.DocUtils.Excel).Namespace + ".Aspose.BarCode.lic";

			//Load License from Assembly into Aspose.Cells
			Aspose.Cells.License license = new Aspose.Cells.License();
			// Each call opens a fresh resource stream, because SetLicense reads the stream it is
			// given and one stream cannot be reused after reading.
			license.SetLicense(assembly.GetManifestResourceStream(licRes));

			//Load License from Assembly into Aspose.Pdf
			Aspose.Pdf.License wlicense = new Aspose.Pdf.License();
			wlicense.SetLicense(assembly.GetManifestResourceStream(licRes));

			//Load License from Assembly into Aspose.Barcode
			Aspose.BarCode.License bclicense = new Aspose.BarCode.License();
			bclicense.SetLicense(assembly.GetManifestResourceStream(bcRes));

			//Load License from Assembly into Aspose.Words
			Aspose.Words.License wrdLicense = new Aspose.Words.License();
			wrdLicense.SetLicense(assembly.GetManifestResourceStream(licRes));

			//Load License from Assembly into Aspose.Slides
			Aspose.Slides.License pptLicense = new Aspose.Slides.License();
			pptLicense.SetLicense(assembly.GetManifestResourceStream(licRes));

			//Load License for Aspose.Diagram
			Aspose.Diagram.License diagramLicense = new Aspose.Diagram.License();
			diagramLicense.SetLicense(assembly.GetManifestResourceStream(licRes));

			//Load License for Aspose.Email
			Aspose.Email.License emailLicense = new Aspose.Email.License();
			emailLicense.SetLicense(assembly.GetManifestResourceStream(licRes));
		}
	}
}
