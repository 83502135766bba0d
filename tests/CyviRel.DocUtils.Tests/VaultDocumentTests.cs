/*
 * Converts files held in a Vault to stamped PDFs through the document classes, then reads back
 * page counts, sizes and text with PdfPig. The inputs are e-mails, images, multi-frame TIFFs, an
 * animated GIF and a diagram. Each test writes its input into a fresh temporary folder and adds it
 * to the vault. The document is given the new object's file, and Dispose deletes the folder.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using BitMiracle.LibTiff.Classic;
using CyviRel.DocUtils;
using MFilesAPI;
using UglyToad.PdfPig;
using Xunit;

namespace CyviRel.DocUtils.Tests
{
	public class VaultDocumentTests : IDisposable
	{
		/// <summary>
		/// A minimal RFC 822 message; the checks look for its addresses, subject and body in the
		/// PDF text.
		/// </summary>
		const string Eml = "From: Alice <alice@example.com>\r\nTo: Bob <bob@example.com>\r\nSubject: Quarterly report\r\n"
			+ "Date: Mon, 14 Dec 2026 10:00:00 +0000\r\nContent-Type: text/plain\r\n\r\nHello Bob, the report is attached.\r\n";

		readonly string _dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
		readonly Vault _vault = new Vault();

		public void Dispose()
		{
			Directory.Delete(_dir, true);
		}

		ObjectFile Store(string name, byte[] content)
		{
			string path = Path.Combine(_dir, name);
			System.IO.File.WriteAllBytes(path, content);
			// Index 1 is the object's file that was just added.
			return _vault.AddObject(0, null, path).Files[1];
		}

		static byte[] Msg()
		{
			// Builds an MSG in memory with the same sender, recipient, subject and body as Eml, so
			// both formats pass the same checks.
			using (var email = new MsgKit.Email(new MsgKit.Sender("alice@example.com", "Alice"), "Quarterly report"))
			using (var stream = new MemoryStream())
			{
				email.Recipients.AddTo("bob@example.com", "Bob");
				email.BodyText = "Hello Bob, the report is attached.";
				email.Save(stream);
				return stream.ToArray();
			}
		}

		string SaveStamped(MFDocument doc)
		{
			// Every converted document gets the same red CONFIDENTIAL stamp and is saved under a
			// new file name.
			doc.AddStamp("CONFIDENTIAL", 50, 50, 0, "Helvetica", 12, "#FF0000");
			string pdf = Path.Combine(_dir, Guid.NewGuid() + ".pdf");
			Assert.True(doc.SaveToFile(pdf));
			return pdf;
		}

		static string[] PageTexts(string pdf)
		{
			using (var doc = PdfDocument.Open(pdf))
				return doc.GetPages().Select(p => string.Join(" ", p.GetWords())).ToArray();
		}

		[Theory]
		[InlineData("eml")]
		[InlineData("msg")]
		public void MailBecomesAStampedPdfWithItsHeadersAndBody(string ext)
		{
			var doc = new EmailDocument { Vault = _vault, File = Store("mail." + ext, ext == "msg" ? Msg() : Encoding.ASCII.GetBytes(Eml)) };
			Assert.True(doc.Open());

			string text = string.Join(" ", PageTexts(SaveStamped(doc)));
			// The document must still open after it has been saved.
			Assert.True(doc.Open(), doc.LastError);
			Assert.Contains("alice@example.com", text);
			Assert.Contains("bob@example.com", text);
			Assert.Contains("Subject: Quarterly report", text);
			Assert.Contains("the report is attached.", text);
			Assert.Contains("CONFIDENTIAL", text);
		}

		[Theory]
		[InlineData("MSG", "msg")]
		[InlineData("emlx", "emlx")]
		[InlineData("dat", "msg")]
		public void MailTypeComesFromTheExtensionOrElseFromTheContent(string ext, string format)
		{
			// The emlx content is the message length, a newline, the message itself and a trailing
			// plist. "MSG" checks that the extension matches without regard to case. "dat" is no
			// mail extension, so the format must be found from the content.
			byte[] content = format == "msg" ? Msg() : Encoding.ASCII.GetBytes(Eml.Length + "\n" + Eml + "<?xml version=\"1.0\"?><plist/>");
			var doc = new EmailDocument { Vault = _vault, File = Store("mail." + ext, content) };
			Assert.True(doc.Open());

			Assert.Contains("Subject: Quarterly report", string.Join(" ", PageTexts(SaveStamped(doc))));
		}

		[Fact]
		public void AFileMissingFromTheVaultIsThrownAsAnMFilesException()
		{
			// ID 99 was never added. The vault's COMException is rethrown wrapped in
			// MFilesException, and LastError keeps its "Not found" text.
			var doc = new EmailDocument { Vault = _vault, File = new ObjectFile { ID = 99, Version = 1, Title = "mail", Extension = "eml" } };

			var e = Assert.Throws<MFilesException>(() => doc.Open());
			Assert.IsType<COMException>(e.InnerException);
			Assert.Contains("Not found", doc.LastError);
		}

		/// <summary>
		/// Mono writes no resolution into a JPEG or a BMP: such an image counts as 96 dpi.
		/// </summary>
		[Theory]
		[InlineData("png")]
		[InlineData("jpeg")]
		[InlineData("bmp")]
		public void ImageBecomesOnePageAtTheImagesSize(string ext)
		{
			byte[] image;
			using (var bitmap = new Bitmap(200, 100))
			using (var stream = new MemoryStream())
			{
				// At 96 dpi, 200 × 100 px give a page of 150 × 75 pt.
				bitmap.SetResolution(96, 96);
				bitmap.Save(stream, ext == "png" ? System.Drawing.Imaging.ImageFormat.Png : ext == "bmp" ? System.Drawing.Imaging.ImageFormat.Bmp : System.Drawing.Imaging.ImageFormat.Jpeg);
				image = stream.ToArray();
			}
			var doc = new ImageDocument { Vault = _vault, File = Store("scan." + ext, image) };
			Assert.True(doc.Open(), doc.LastError);

			using (var pdf = PdfDocument.Open(SaveStamped(doc)))
			{
				Assert.Equal(1, pdf.NumberOfPages);
				Assert.Equal(150, pdf.GetPage(1).Width, 0);
				Assert.Equal(75, pdf.GetPage(1).Height, 0);
			}
			// The image document must still open after it has been saved.
			Assert.True(doc.Open(), doc.LastError);
		}

		[Fact]
		public void MultiPageTiffGivesAPagePerFrameAtTheFramesSize()
		{
			string path = Path.Combine(_dir, "frames.tif");
			using (var tif = Tiff.Open(path, "w"))
			{
				// The two frames differ in size, and each becomes a page of its own size: 200 ×
				// 100 px gives 150 × 75 pt, and 100 × 300 px gives 75 × 225 pt.
				foreach (var size in new[] { new Size(200, 100), new Size(100, 300) })
				{
					tif.SetField(TiffTag.IMAGEWIDTH, size.Width);
					tif.SetField(TiffTag.IMAGELENGTH, size.Height);
					tif.SetField(TiffTag.BITSPERSAMPLE, 8);
					tif.SetField(TiffTag.SAMPLESPERPIXEL, 1);
					tif.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISBLACK);
					tif.SetField(TiffTag.ROWSPERSTRIP, size.Height);
					tif.SetField(TiffTag.XRESOLUTION, 96.0);
					tif.SetField(TiffTag.YRESOLUTION, 96.0);
					tif.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);
					// Each frame is marked as a page, and WriteDirectory closes it so that the
					// next frame begins.
					tif.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
					// One zero byte per pixel, so with MINISBLACK every frame is black.
					for (int y = 0; y < size.Height; y++)
						tif.WriteScanline(new byte[size.Width], y);
					tif.WriteDirectory();
				}
			}
			var doc = new ImageDocument { Vault = _vault, File = Store("scan.tiff", System.IO.File.ReadAllBytes(path)) };
			Assert.True(doc.Open());

			using (var pdf = PdfDocument.Open(SaveStamped(doc)))
			{
				Assert.Equal(2, pdf.NumberOfPages);
				Assert.Equal(new[] { 150.0, 75.0, 75.0, 225.0 }, pdf.GetPages().SelectMany(p => new[] { Math.Round(p.Width), Math.Round(p.Height) }));
			}
		}

		[Fact]
		public void AnimatedGifIsRefused()
		{
			byte[] gif = Convert.FromBase64String("R0lGODlhAQABAIAAAAAAAP///yH5BAAKAAAALAAAAAABAAEAAAICRAEAIfkEAAoAAAAsAAAAAAEAAQAAAgJMAQA7");
			// With ThrowExceptions off, the refusal comes back as false, with the reason in
			// LastError.
			var doc = new ImageDocument { Vault = _vault, File = Store("anim.gif", gif), ThrowExceptions = false };

			Assert.False(doc.Open());
			Assert.StartsWith("Converting animated GIFs is not supported.", doc.LastError);
		}

		[Fact]
		public void DiagramRunsThroughTheStandInToAStampedPage()
		{
			var doc = new DiagramDocument { Vault = _vault, File = Store("flow.vsdx", new byte[] { 0x50, 0x4B, 3, 4 }) };
			Assert.True(doc.Open());

			// The converted diagram must show no text but the stamp.
			Assert.Equal(new[] { "CONFIDENTIAL" }, PageTexts(SaveStamped(doc)));
		}
	}
}
