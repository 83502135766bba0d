/*
 * Drives PdfDocumentLocal and reads each saved result back with PdfPig, using the qpdf
 * command-line tool for linearization and encryption. Each test gets its own temporary folder
 * holding a freshly built three-page letter. The constructor opens the letter, and Dispose closes
 * it and deletes the folder. Save writes to a new random file name each time, so one test can save
 * several times.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Aspose.Pdf;
using Aspose.Pdf.Annotations;
using Aspose.Pdf.Facades;
using Org.BouncyCastle.Asn1;
using Org.BouncyCastle.Asn1.Cms;
using Org.BouncyCastle.Cms;
using UglyToad.PdfPig.Tokens;
using Xunit;
using PigDocument = UglyToad.PdfPig.PdfDocument;

namespace CyviRel.DocUtils.Tests
{
	/// <summary>
	/// The jobs of PdfDocumentLocal as a script runs them: open, stamp, replace, sign, save; the
	/// results are read back with PdfPig.
	/// </summary>
	public class PdfDocumentLocalTests : IDisposable
	{
		/// <summary>
		/// xUnit builds a new instance for each test, so every test gets a new folder.
		/// </summary>
		readonly string _dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
		readonly PdfDocumentLocal _doc;

		public PdfDocumentLocalTests()
		{
			// Every test body expects the document to be open already.
			_doc = new PdfDocumentLocal(Samples.Letter(_dir));
			Assert.True(_doc.Open());
		}

		public void Dispose()
		{
			// The document is closed before its folder is deleted, because the folder holds the
			// letter it opened.
			_doc.Close();
			Directory.Delete(_dir, true);
		}

		PigDocument Save()
		{
			var path = Path.Combine(_dir, Guid.NewGuid() + ".pdf");
			// If the save fails, LastError becomes the assertion message.
			Assert.True(_doc.SaveToFile(path), _doc.LastError);
			return PigDocument.Open(path);
		}

		static string TextOf(PigDocument pdf, int page)
		{
			return pdf.GetPage(page).Text;
		}

		static string Qpdf(string arguments)
		{
			// Needs qpdf on the PATH. Standard output is read to the end before WaitForExit, so a
			// full pipe cannot block the process.
			using (var qpdf = Process.Start(new ProcessStartInfo("qpdf", arguments) { UseShellExecute = false, RedirectStandardOutput = true }))
			{
				string output = qpdf.StandardOutput.ReadToEnd();
				qpdf.WaitForExit();
				return output;
			}
		}

		[Fact]
		public void Open_GivesPagesAndSizes_AndRefusesAMissingFile()
		{
			// A4 in points is 595 by 842.
			Assert.Equal(3, _doc.PageCount);
			Assert.Equal(595, _doc.GetPageWidth(1), 0);
			Assert.Equal(842, _doc.GetPageHeight(3), 0);
			// A missing file is refused by the constructor itself, before Open, with a plain
			// Exception.
			var e = Assert.Throws<Exception>(() => new PdfDocumentLocal(Path.Combine(_dir, "missing.pdf")));
			Assert.Equal("The file in path not found.", e.Message);
		}

		[Fact]
		public void TextStamps_LandOnTheirPages_AtTheirAnchors()
		{
			// A red rotated stamp goes on pages 1 and 3, a blue two-line stamp on page 2, and a
			// page number on every page. The colours let the checks below tell each stamp's
			// letters apart.
			_doc.AddStampWithAnchors("DRAFT", "center", 0, "center", 0, 45, "Helvetica", 48, "#FF0000", "1,3", false, 40);
			_doc.AddStampEx("Line one\r\nLine two", 36, 36, 0, "DejaVu Serif", 10, "#0000FF", "2", true);
			_doc.AddPageNumberWithAnchors("{0} of {1}", "right", 36, "top", 20, 0, "Times Roman", 10, "#000000", "all", false);

			using (var pdf = Save())
			{
				Assert.Contains("DRAFT", TextOf(pdf, 1));
				Assert.DoesNotContain("DRAFT", TextOf(pdf, 2));
				Assert.Contains("DRAFT", TextOf(pdf, 3));

				// The rotated stamp is centred on the page.
				var draft = pdf.GetPage(3).Letters.Where(l => l.Color.ToRGBValues().r > 0.9).ToList();
				// "DRAFT" has five letters, and their mean centre must lie near the middle of the
				// page, 297.5 by 421.
				Assert.Equal(5, draft.Count);
				Assert.InRange(draft.Average(l => l.GlyphRectangle.Centroid.X), 287, 308);
				Assert.InRange(draft.Average(l => l.GlyphRectangle.Centroid.Y), 411, 431);

				// Two lines from the bottom-left corner, the first above the second.
				var lines = pdf.GetPage(2).Letters.Where(l => l.Color.ToRGBValues().b > 0.9).ToList();
				// The first and last "o" belong to "Line one" and "Line two". The first line must
				// sit above the second, and the text must start near the 36-point offset.
				var one = lines.First(l => l.Value == "o");
				var two = lines.Last(l => l.Value == "o");
				Assert.True(one.StartBaseLine.Y > two.StartBaseLine.Y);
				Assert.InRange(lines.Min(l => l.StartBaseLine.X), 35.5, 37);

				// "2 of 3" ends 36 pt from the right edge, its top 20 pt below the top edge.
				Assert.Contains("2 of 3", TextOf(pdf, 2));
				// Only the page number lies above y 800. Its right end is 595 − 36 = 559.
				var number = pdf.GetPage(2).Letters.Where(l => l.StartBaseLine.Y > 800).ToList();
				Assert.Equal(559, number.Max(l => l.EndBaseLine.X), 0);
				// 842 − 20 = 822 is the highest the top may reach; the range allows for glyph
				// height.
				Assert.InRange(number.Max(l => l.GlyphRectangle.Top), 814, 822);
			}
		}

		[Fact]
		public void ImageStamps_TakeThePrintSize_OrThePixelSize()
		{
			var logo = Samples.Logo(_dir);
			var bmp = Path.ChangeExtension(logo, "bmp");
			using (var image = System.Drawing.Image.FromFile(logo))
				image.Save(bmp, System.Drawing.Imaging.ImageFormat.Bmp);   // Mono writes no resolution: 96 dpi
			// The logo is 200 × 100 px at 96 dpi. Without a size given it becomes 200 × 72 / 96 =
			// 150 by 75 pt, as on pages 2 and 3. Page 1 is given sizing values and must come out
			// 72 by 36 pt.
			_doc.AddImageStampWithAnchors(logo, "left", 10, "bottom", 10, 0, "1", false, 100, 72, 0);
			_doc.AddImageStampEx(logo, 10, 10, 0, "2", false);
			// The BMP counts as 96 dpi, so it has the same size, set 36 pt in from the top-right
			// corner.
			_doc.AddImageStampWithAnchors(bmp, "right", 36, "top", 36, 0, "3", false, 0, 0, 0);

			using (var pdf = Save())
			{
				var printed = pdf.GetPage(1).GetImages().Single().Bounds;
				Assert.Equal(72, printed.Width, 0);
				Assert.Equal(36, printed.Height, 0);
				Assert.Equal(10, printed.Left, 0);
				Assert.Equal(10, printed.Bottom, 0);
				var pixels = pdf.GetPage(2).GetImages().Single().Bounds;
				Assert.Equal(150, pixels.Width, 0);
				Assert.Equal(75, pixels.Height, 0);
				var page = pdf.GetPage(3);
				var bitmap = page.GetImages().Single().Bounds;
				Assert.Equal(150, bitmap.Width, 0);
				Assert.Equal(75, bitmap.Height, 0);
				Assert.Equal(page.Width - 36, bitmap.Right, 0);
				Assert.Equal(page.Height - 36, bitmap.Top, 0);
			}
		}

		[Fact]
		public void PageRanges_SelectPages_AndDropPagesBeyondTheEnd()
		{
			// "2-3,7" selects pages 2 and 3. Page 7 does not exist and is dropped without error.
			_doc.AddStampEx("RANGE", 10, 10, 0, "Courier", 10, "#000000", "2-3,7", false);
			using (var pdf = Save())
				Assert.Equal(new[] { false, true, true }, new[] { 1, 2, 3 }.Select(p => TextOf(pdf, p).Contains("RANGE")));

			_doc.AddStampEx("BAD", 10, 10, 0, "Courier", 10, "#000000", "1,x", false);
			// The bad range is accepted when the stamp is added and only fails on save, with an
			// InvalidCastException naming both the value and the whole range.
			var e = Assert.Throws<InvalidCastException>(() => _doc.SaveToFile(Path.Combine(_dir, "bad.pdf")));
			Assert.Contains("Value 'x' in '1,x'", e.Message);
		}

		[Fact]
		public void Save_WritesTheOpenAction_Rights_AndVersion()
		{
			_doc.OpenToPage = 2;
			_doc.OpenToZoomMode = ExplicitDestinationType.XYZ;
			// The saved open action carries 1.5 for this −1.5 level, after left 0 and top 842.
			_doc.OpenToZoomLevel = -1.5;
			_doc.PdfFormat = PdfFormat.v_1_5;
			// Forbidding everything but print still encrypts the file, which PdfPig reports.
			var rights = DocumentPrivilege.ForbidAll;
			rights.AllowPrint = true;
			_doc.Privilege = rights;

			using (var pdf = Save())
			{
				Assert.True(pdf.IsEncrypted);
				Assert.Equal(1.5, (double)pdf.Version);
				var catalog = pdf.Structure.Catalog.CatalogDictionary;
				var action = ((ArrayToken)catalog.Data["OpenAction"]).Data;
				var pages = (DictionaryToken)pdf.Structure.GetObject(((IndirectReferenceToken)catalog.Data["Pages"]).Data).Data;
				var kids = ((ArrayToken)pages.Data["Kids"]).Data.Cast<IndirectReferenceToken>().Select(k => k.Data).ToList();
				// The open action must point at the second page object in the Pages tree, at index
				// 1.
				Assert.Equal(1, kids.IndexOf(((IndirectReferenceToken)action[0]).Data));
				Assert.Equal("XYZ", ((NameToken)action[1]).Data);
				Assert.Equal(new[] { 0, 842, 1.5 }, action.Skip(2).Select(t => ((NumericToken)t).Double));
				// Saving without a replacement leaves the placeholders as they were.
				Assert.Contains("Dear [[name]]", TextOf(pdf, 2));
			}

			// Clearing Privilege drops the encryption, and FastWebView must give a file that qpdf
			// accepts as linearized.
			_doc.Privilege = null;
			_doc.FastWebView = true;
			var path = Path.Combine(_dir, "web.pdf");
			Assert.True(_doc.SaveToFile(path), _doc.LastError);
			Assert.Contains("no linearization errors", Qpdf($"--check-linearization \"{path}\""));
			using (var pdf = PigDocument.Open(path))
				Assert.False(pdf.IsEncrypted);
		}

		[Fact]
		public void RestrictedPdf_OpensWithoutItsOwnerPassword_ButNotWithoutAUserPassword()
		{
			var letter = Path.Combine(_dir, "letter.pdf");
			var restricted = Path.Combine(_dir, "restricted.pdf");
			// With an empty user password and an owner password, the file opens without any
			// password and can be stamped and saved. Once a user password is set, Open fails with
			// a message that names it.
			Qpdf($"--encrypt \"\" owner 256 --print=none -- \"{letter}\" \"{restricted}\"");
			var doc = new PdfDocumentLocal(restricted);
			Assert.True(doc.Open());
			Assert.Equal(3, doc.PageCount);
			doc.AddStampEx("RESTRICTED COPY", 10, 10, 0, "Helvetica", 10, "#000000", null, false);
			var path = Path.Combine(_dir, "stamped.pdf");
			Assert.True(doc.SaveToFile(path), doc.LastError);
			using (var pdf = PigDocument.Open(path))
				Assert.Contains("RESTRICTED COPY", TextOf(pdf, 3));

			Qpdf($"--encrypt user owner 256 -- \"{letter}\" \"{restricted}\"");
			var e = Assert.Throws<InvalidOperationException>(() => new PdfDocumentLocal(restricted).Open());
			Assert.Contains("user password", e.Message);
		}

		[Fact]
		public void DigitalSignature_SignsTheSavedBytes()
		{
			_doc.DigitalSignature.Certificate = Samples.Certificate(_dir, "secret");
			_doc.DigitalSignature.Password = "secret";
			_doc.DigitalSignature.Reason = "Approved";
			_doc.DigitalSignature.Location = "Office";
			_doc.AddStampEx("SIGNED COPY", 10, 10, 0, "Helvetica", 10, "#000000", null, false);
			var path = Path.Combine(_dir, "signed.pdf");
			Assert.True(_doc.SaveToFile(path), _doc.LastError);

			var bytes = File.ReadAllBytes(path);
			var text = Encoding.ASCII.GetString(bytes);
			// Reads the four ByteRange numbers: the offset and length of the bytes before the
			// signature, then the offset and length of the bytes after it.
			var range = Regex.Match(text, @"/ByteRange\s*\[\s*(\d+)\s+(\d+)\s+(\d+)\s+(\d+)\s*\]").Groups.Cast<System.Text.RegularExpressions.Group>().Skip(1).Select(g => int.Parse(g.Value)).ToArray();
			var signed = bytes.Skip(range[0]).Take(range[1]).Concat(bytes.Skip(range[2]).Take(range[3])).ToArray();
			// The hex Contents lies in the gap between the two ranges, without the angle bracket
			// at each end.
			var hex = text.Substring(range[0] + range[1] + 1, range[2] - range[0] - range[1] - 2);
			var contents = Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray();
			// The signature is followed by the zeros that pad the reserved space.
			var cms = new CmsSignedData(new CmsProcessableByteArray(signed), ContentInfo.GetInstance(new Asn1InputStream(contents).ReadObject()));
			// The CMS signature is detached: the signed bytes are supplied on their own, and the
			// single signer must verify against its own embedded certificate.
			var signer = cms.GetSignerInfos().GetSigners().Single();
			var certificate = cms.GetCertificates().EnumerateMatches(signer.SignerID).Single();
			Assert.True(signer.Verify(certificate));
			Assert.Contains("adbe.pkcs7.detached", text);
			Assert.Contains("(Approved)", text);

			using (var pdf = PigDocument.Open(path))
				Assert.Contains("SIGNED COPY", TextOf(pdf, 3));
		}

		[Fact]
		public void CapturedValues_FillThePlaceholders()
		{
			// Two "key: value" lines on each of three pages give six captures. The mode is
			// accepted as "Pure" and as " raw " with spaces, while "formatted" is refused.
			var values = _doc.CaptureText(@"(?<key>\w+): (?<value>.+)", "Pure");
			Assert.Equal(6, values.Count);
			Assert.Equal("Jane Doe", values[0].GetValueOfGroup("value"));
			Assert.Equal(3, _doc.CaptureText(@"A-\d+", " raw ").Count);

			// The captures become a key-to-value map, and every "[[key]]" on every page is
			// replaced by its value.
			_doc.ReplaceTextWithDictionaryWithCaptureExpression(values.GetAsDictionaryTextReplacer("key", "value"), @"\[\[(?<key>\w+)\]\]");

			using (var pdf = Save())
				foreach (var page in pdf.GetPages())
				{
					Assert.Contains($"Dear Jane Doe, page {page.Number} of your order A-1001.", page.Text);
					Assert.DoesNotContain("[[", page.Text);
				}
			Assert.Throws<ArgumentException>(() => _doc.CaptureText("x", "formatted"));
		}

		[Fact]
		public void DictionaryTextReplacer_GivesKeysItHolds_AndLeavesOthers()
		{
			var replacer = _doc.CaptureText(@"(?<key>\w+): (?<value>.+)", "Pure").GetAsDictionaryTextReplacer("key", "value");
			// A key comes back only when the text matches the pattern and the map holds that key;
			// otherwise the result is null.
			Assert.Equal("order", replacer.GetKeyFromPlaceholder("[[order]]", @"\[\[(?<key>\w+)\]\]"));
			Assert.Null(replacer.GetKeyFromPlaceholder("[[city]]", @"\[\[(?<key>\w+)\]\]"));
			Assert.Null(replacer.GetKeyFromPlaceholder("order", @"\[\[(?<key>\w+)\]\]"));
			Assert.Equal("A-1001", replacer.GetReplacement("order", "[[order]]"));
		}

		[Fact]
		public void GetAllAnnotations_ListsTheFormFieldWithItsPage()
		{
			// The sample's only form field is on page 2.
			var annotations = _doc.GetAllAnnotations();
			Assert.Equal(1, annotations.Count);
			Assert.Equal(2, annotations[0].Page);
			Assert.Equal("signedBy", annotations[0].Name);
		}

		[Fact]
		public void Errors_SetLastError_AndThrowOnlyWhenAsked()
		{
			// By default an unknown anchor throws. With ThrowExceptions off, errors go to
			// LastError and the save methods return false.
			Assert.Throws<ArgumentException>(() => _doc.AddStampWithAnchors("x", "middle", 0, "", 0, 0, "Courier", 10, "#000000", null, false));

			_doc.ThrowExceptions = false;
			_doc.AddStampWithAnchors("x", "left", 0, "", 0, 0, "Courier", 10, "red-ish", null, false);
			Assert.StartsWith("The color definition 'red-ish' is not properly formatted.", _doc.LastError);
			// Saving into a folder that does not exist fails, with the file name in LastError.
			Assert.False(_doc.SaveToFile(Path.Combine(_dir, "no", "such", "dir.pdf")));
			Assert.Contains("dir.pdf", _doc.LastError);
			// A folder with the letter's name now stands at the original path, so Save must fail.
			File.Delete(Path.Combine(_dir, "letter.pdf"));
			Directory.CreateDirectory(Path.Combine(_dir, "letter.pdf"));
			Assert.False(_doc.Save());
		}

		[Fact]
		public void LoadLicenses_IsRefused()
		{
			// Loading licences is refused outright.
			Assert.Throws<InvalidOperationException>(() => Initialize.LoadLicenses());
		}
	}
}
