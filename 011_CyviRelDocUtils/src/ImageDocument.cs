/*
 * Turns a single image file into a one-page PDF. Open copies or re-saves the downloaded image to a
 * temp file, sizes a zero-margin page to the image, and points an Aspose.Pdf image at that file.
 * SaveToFile saves the PDF to memory and post-processes it, then Close deletes the temp files. The
 * file is kept until Close because the page refers to it only by path.
 */
using System;
using System.IO;
using System.Drawing;
using MFilesAPI;
using System.Drawing.Imaging;
using Aspose.Pdf;
using Aspose.Words;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	public class ImageDocument : MFDocument
	{
		public Aspose.Pdf.Document _pdf;

		List<string> _tmpPaths = new List<string>();

		/// <summary>
		/// Keys are lowercase extensions with no leading dot; GetImageFormat lowercases its input
		/// before the lookup.
		/// </summary>
		private Dictionary<string, ImageFormat> _imageFormats = new Dictionary<string, ImageFormat>
		{
			{ "jpg", System.Drawing.Imaging.ImageFormat.Jpeg },
			{ "jpeg", System.Drawing.Imaging.ImageFormat.Jpeg },
			{ "tif", System.Drawing.Imaging.ImageFormat.Tiff },
			{ "tiff", System.Drawing.Imaging.ImageFormat.Tiff },
			{ "bmp", System.Drawing.Imaging.ImageFormat.Bmp },
			{ "gif", System.Drawing.Imaging.ImageFormat.Gif },
			{ "png", System.Drawing.Imaging.ImageFormat.Png }
		};

		public ImageDocument()
			: base()
		{ }

		public override bool Open()
		{

			try
			{
				_pdf = new Aspose.Pdf.Document();
				Aspose.Pdf.Page page = _pdf.Pages.Add();
				// Zero margins let the image fill the page, whose size is set from the image
				// further down.
				page.PageInfo.Margin.Bottom = 0;
				page.PageInfo.Margin.Top = 0;
				page.PageInfo.Margin.Left = 0;
				page.PageInfo.Margin.Right = 0;

				string imagePath = Path.GetTempPath() + File.GetNameForFileSystem();
				ImageFormat format = GetImageFormat(File.Extension);

				Aspose.Pdf.Image image;
				using (var img = System.Drawing.Image.FromStream(DownloadStream))
				{
					if (format == ImageFormat.Tiff)
					{
						// Copy tiff image as is, instead of converting it to one png per page which is what Aspose does.
						DownloadStream.Seek(0, SeekOrigin.Begin);
						// The stream was rewound first because FromStream had already read it, so
						// the raw TIFF bytes reach the temp file unchanged.
						var tifFileStream = System.IO.File.Create(imagePath);
						DownloadStream.CopyTo(tifFileStream);
						tifFileStream.Close();
					}	
					else if (format == ImageFormat.Gif)
					{
						// Get the number of frames (i.e. whether it's animated).
						FrameDimension dimension = new FrameDimension(img.FrameDimensionsList[0]);
						int frames = img.GetFrameCount(dimension);
						// Only a single-frame GIF is saved; an animated one throws, which the
						// catch below turns into handleException and a false return.
						if (frames > 1)
							throw new NotSupportedException("Converting animated GIFs is not supported.");
						else
							img.Save(imagePath);
					}
					else
					{
						// Save image to a temp file and clean it up later.
						img.Save(imagePath);
					}

					_tmpPaths.Add(imagePath);

					// Calculate W x H in points (72pt / 1in).
					page.PageInfo.Height = ConvertUtil.PixelToPoint(img.Height, img.VerticalResolution);
					// Each axis uses the image's own resolution, so the page follows the physical
					// size that the image's DPI describes.
					page.PageInfo.Width = ConvertUtil.PixelToPoint(img.Width, img.HorizontalResolution);
				}

				// Prepare image
				image = new Aspose.Pdf.Image();
				page.Paragraphs.Add(image);
				image.File = imagePath;

				_open = true;
			}
			catch (Exception e)
			{
				handleException(e);
				return false;
			}

			return true;
		}

		[ComVisible(false)]
		public override void UpdateProperties(PropertyValues properties)
		{
		}

		public override bool SaveToFile(string path)
		{
			try
			{
				MemoryStream memstream = new MemoryStream();
				_pdf.Save(memstream);
				postProcessPDF(memstream, path);
				memstream.Close();
				Close();
				return true;
			}
			catch (Exception e)
			{
				Close();
				handleException(e);
				return false;
			}
		}

		public override void Close()
		{
			base.Close();

			if (DownloadStream != null)
				DownloadStream.Close();

			// Delete failures are ignored so that one locked or missing temp file does not stop
			// the others from being removed.
			foreach (var tmpPath in _tmpPaths)
			{
				try
				{
					System.IO.File.Delete(tmpPath);
				}
				catch (Exception)
				{ }
			}
		}

		private ImageFormat GetImageFormat(string ext)
		{
			string item = ext.ToLower();
			if (_imageFormats.ContainsKey(item))
			{
				return _imageFormats[item];
			}
			else
			{
				// For example, "PNG" becomes "png" and maps to Png, while "webp" is not a key and
				// throws, which Open's catch reports.
				throw new Exception(string.Format("Invalid image file type {0} for conversion.", ext));
			}
		}
	}
}
