/*
 * Builds the document tests' inputs in a folder the caller gives. Each input is written under a
 * fixed file name, and the path is returned. The letter is first written by PdfPig and then
 * reopened and rewritten by PdfSharp to add a form field.
 */
using System;
using System.Drawing;
using System.IO;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using UglyToad.PdfPig.Content;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Fonts.Standard14Fonts;
using UglyToad.PdfPig.Writer;

namespace CyviRel.DocUtils.Tests
{
	/// <summary>
	/// Inputs the tests make: a letter with placeholders, a form field, a logo and a certificate.
	/// </summary>
	static class Samples
	{
		/// <summary>
		/// Three A4 pages with "[[name]]"/"[[order]]" placeholders and their values, and a text
		/// field "signedBy" on page 2.
		/// </summary>
		public static string Letter(string dir)
		{
			var path = Path.Combine(dir, "letter.pdf");
			var builder = new PdfDocumentBuilder();
			var helvetica = builder.AddStandard14Font(Standard14Font.Helvetica);
			// Each page has the same placeholder line with its own page number, plus the "name:"
			// and "order:" lines that the capture tests read their values from.
			for (int i = 1; i <= 3; i++)
			{
				var page = builder.AddPage(PageSize.A4);
				page.AddText($"Dear [[name]], page {i} of your order [[order]].", 12, new PdfPoint(72, 700), helvetica);
				page.AddText("name: Jane Doe", 12, new PdfPoint(72, 660), helvetica);
				page.AddText("order: A-1001", 12, new PdfPoint(72, 640), helvetica);
			}
			File.WriteAllBytes(path, builder.Build());

			// The widget is added as an indirect object, so the page's Annots and the form's
			// Fields can both refer to it.
			using (var pdf = PdfReader.Open(path, PdfDocumentOpenMode.Modify))
			{
				var field = new PdfDictionary(pdf);
				pdf.Internals.AddObject(field);
				field.Elements["/Type"] = new PdfName("/Annot");
				field.Elements["/Subtype"] = new PdfName("/Widget");
				field.Elements["/FT"] = new PdfName("/Tx");
				field.Elements["/T"] = new PdfString("signedBy");
				field.Elements["/Rect"] = new PdfArray(pdf, new PdfReal(72), new PdfReal(560), new PdfReal(272), new PdfReal(580));
				// Pages is zero-based, so index 1 is the second page. This replaces any Annots the
				// page had before.
				pdf.Pages[1].Elements["/Annots"] = new PdfArray(pdf, field.Reference);
				var form = new PdfDictionary(pdf);
				form.Elements["/Fields"] = new PdfArray(pdf, field.Reference);
				pdf.Internals.Catalog.Elements["/AcroForm"] = form;
				pdf.Save(path);
			}
			return path;
		}

		/// <summary>
		/// A 200 × 100 px PNG at 96 dpi.
		/// </summary>
		public static string Logo(string dir)
		{
			var path = Path.Combine(dir, "logo.png");
			using (var bitmap = new Bitmap(200, 100))
			{
				// At 96 dpi, 200 × 100 px come to 150 × 75 pt in the tests.
				bitmap.SetResolution(96, 96);
				using (var g = Graphics.FromImage(bitmap))
					g.Clear(Color.SteelBlue);
				bitmap.Save(path, System.Drawing.Imaging.ImageFormat.Png);
			}
			return path;
		}

		/// <summary>
		/// A self-signed certificate with its key in a PKCS#12 file.
		/// </summary>
		public static string Certificate(string dir, string password)
		{
			var path = Path.Combine(dir, "signer.pfx");
			var keys = new RsaKeyPairGenerator();
			keys.Init(new KeyGenerationParameters(new SecureRandom(), 1024));
			var pair = keys.GenerateKeyPair();
			var name = new X509Name("CN=Test Signer");
			var generator = new X509V3CertificateGenerator();
			generator.SetSerialNumber(BigInteger.One);
			generator.SetIssuerDN(name);
			generator.SetSubjectDN(name);
			// The certificate is valid from one day before now until thirty days after.
			generator.SetNotBefore(DateTime.UtcNow.AddDays(-1));
			generator.SetNotAfter(DateTime.UtcNow.AddDays(30));
			generator.SetPublicKey(pair.Public);
			// The certificate is self-signed: issuer and subject are the same name, and it is
			// signed with the pair's own private key.
			var certificate = generator.Generate(new Asn1SignatureFactory("SHA256WithRSA", pair.Private));
			var store = new Pkcs12StoreBuilder().Build();
			// The key and certificate are stored under the alias "signer", and the file is
			// protected with the given password.
			store.SetKeyEntry("signer", new AsymmetricKeyEntry(pair.Private), new[] { new X509CertificateEntry(certificate) });
			using (var file = File.Create(path))
				store.Save(file, password.ToCharArray(), new SecureRandom());
			return path;
		}
	}
}
