// Stand-in for the engine's renderer (PDFDraw): pages are rendered by Debian's poppler-utils
// pdftoppm at the set DPI, from the document's file (PDFDoc.CurrentBytes); BMP and GIF are converted
// from its PNG through System.Drawing.
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using pdftron.Common;
using pdftron.SDF;

namespace pdftron.PDF
{
    public partial class PDFDraw
    {
        sealed class Settings { internal double Dpi = 92; internal bool DrawAnnotations = true; internal bool CropBox = true; }

        public unsafe PDFDraw() { mp_imp = Handles.New<nortezo.PDF.PDFDraw>(new Settings()); }

        public PDFDraw(double dpi) : this() { SetDPI(dpi); }

        unsafe Settings Options => (Settings)Handles.Get(mp_imp);

        public void SetDPI(double dpi) { Options.Dpi = dpi; }

        /// <summary>pdftoppm's anti-aliasing is its own; the flags are taken as given.</summary>
        public void SetImageSmoothing(bool smoothing_enabled = true, bool hq_image_resampling = false) { }

        /// <summary>The box to render: the crop box (the default) or the media box.</summary>
        public void SetPageBox(Page.Box region) { Options.CropBox = region != Page.Box.e_media; }

        public void SetDrawAnnotations([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool render_annots)
        {
            Options.DrawAnnotations = render_annots;
        }

        /// <summary>Renders the page to filename in format (PNG, JPEG/JPG, TIFF/TIF, BMP, GIF); a
        /// "Quality" number in encoder_params sets the JPEG quality.</summary>
        public void Export(Page page, string filename, string format, Obj encoder_params)
        {
            string kind = (format ?? "PNG").ToUpperInvariant();
            Obj q = encoder_params?.FindObj("Quality");
            int quality = q != null && q.IsNumber() ? (int)q.GetNumber() : 85;
            switch (kind)
            {
                case "PNG": Render(page, "-png", ".png", filename); break;
                case "JPEG": case "JPG": Render(page, "-jpeg -jpegopt quality=" + quality, ".jpg", filename); break;
                case "TIFF": case "TIF": Render(page, "-tiff", ".tif", filename); break;
                case "BMP": case "GIF":
                    using (Bitmap bmp = GetBitmap(page))
                        bmp.Save(filename, kind == "BMP" ? ImageFormat.Bmp : ImageFormat.Gif);
                    break;
                default: throw new PDFNetException("Unsupported image format: " + format);
            }
        }

        public Bitmap GetBitmap(Page page)
        {
            string png = Path.GetTempFileName();
            try
            {
                Render(page, "-png", ".png", png);
                using (var ms = new MemoryStream(File.ReadAllBytes(png)))
                using (var img = new Bitmap(ms))
                    return new Bitmap(img);
            }
            finally { File.Delete(png); }
        }

        void Render(Page page, string device, string ext, string target)
        {
            if (page == null || !page.IsValid() || page.GetIndex() < 1) throw new PDFNetException("Invalid page");
            PDFDoc doc = page.Doc;
            // The page is rendered from the whole document's current bytes, written to a temporary
            // file, whereas the library's PDFDraw draws from the document held in memory.
            byte[] bytes = doc.CurrentBytes();
            string dir = Path.Combine(Path.GetTempPath(), "pdfdraw-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            try
            {
                string src = Path.Combine(dir, "in.pdf");
                File.WriteAllBytes(src, bytes);
                string args = string.Format(System.Globalization.CultureInfo.InvariantCulture,
                    "-f {0} -l {0} -r {1}{6} -singlefile {2}{3} \"{4}\" \"{5}\"", page.GetIndex(), Options.Dpi, device,
                    Options.DrawAnnotations ? "" : " -hide-annotations", src, Path.Combine(dir, "out"), Options.CropBox ? " -cropbox" : "");
                // Unlike the library's PDFDraw, which rasterizes inside the engine, this stub
                // starts a pdftoppm process for every Export or GetBitmap call, so that program
                // must be on the path. A nonzero exit code becomes a PDFNetException carrying its
                // error output.
                var info = new ProcessStartInfo("pdftoppm", args) { UseShellExecute = false, RedirectStandardError = true, CreateNoWindow = true };
                using (Process p = Process.Start(info))
                {
                    string err = p.StandardError.ReadToEnd();
                    p.WaitForExit();
                    if (p.ExitCode != 0) throw new PDFNetException("Rendering failed: " + err.Trim());
                }
                string output = Path.Combine(dir, "out" + ext);
                File.Copy(output, target, true);
            }
            finally { Directory.Delete(dir, true); }
        }

        unsafe void Destroy()
        {
            if (mp_imp != null) Handles.Free(mp_imp);
            mp_imp = null;
        }

        void ReleaseUnmanagedResources() => Destroy();
    }
}
