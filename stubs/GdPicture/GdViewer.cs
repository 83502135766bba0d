// Stand-in for GdPicture's GdViewer (not served): a control that shows one bitmap, fitted to the viewer
// and centred. SetLicenseNumber keeps the number it is given and grants nothing.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace GdPicture9
{
    /// <summary>
    /// Shows only the last bitmap given to DisplayFromBitmap, scaled on each paint to fit the
    /// client area with its aspect ratio kept, and centred. The viewer settings below, such as
    /// Zoom, ZoomMode, MouseMode, ScrollBars and DisplayQuality, are only stored in this stub and
    /// change neither drawing nor input, unlike GdPicture's viewer, which applies them.
    /// </summary>
    public enum GdPictureStatus { OK = 0, GenericError = 1 }
    public enum DisplayQuality { DisplayQualityLow, DisplayQualityBilinear, DisplayQualityBicubic, DisplayQualityBilinearHQ, DisplayQualityBicubicHQ }
    public enum ViewerDocumentAlignment { DocumentAlignmentTopLeft, DocumentAlignmentMiddleCenter }
    public enum ViewerDocumentPosition { DocumentPositionTopLeft, DocumentPositionMiddleCenter }
    public enum MouseButton { MouseButtonNone, MouseButtonLeft, MouseButtonRight, MouseButtonMiddle }
    public enum ViewerMouseMode { MouseModeDefault, MouseModePan, MouseModeAreaSelection, MouseModeAreaZooming }
    public enum ViewerMouseWheelMode { MouseWheelModeZoom, MouseWheelModeVerticalScroll }
    public enum ViewerZoomMode { ZoomModeCustom, ZoomModeFitToViewer, ZoomModeWidthViewer, ZoomModeHeightViewer }

    public class GdViewer : UserControl
    {
        private Bitmap picture;
        private string licenseNumber;

        public GdViewer() { DoubleBuffered = true; }

        public bool AllowDropFile { get; set; }
        public bool AnimateGIF { get; set; }
        public bool AnnotationDropShadow { get; set; }
        public bool ContinuousViewMode { get; set; }
        public DisplayQuality DisplayQuality { get; set; }
        public bool DisplayQualityAuto { get; set; }
        public ViewerDocumentAlignment DocumentAlignment { get; set; }
        public ViewerDocumentPosition DocumentPosition { get; set; }
        public bool EnabledProgressBar { get; set; }
        public bool EnableMenu { get; set; }
        public bool EnableMouseWheel { get; set; }
        public bool ForceScrollBars { get; set; }
        public bool ForceTemporaryModeForImage { get; set; }
        public bool ForceTemporaryModeForPDF { get; set; }
        public float Gamma { get; set; }
        public bool HQAnnotationRendering { get; set; }
        public bool IgnoreDocumentResolution { get; set; }
        public bool KeepDocumentPosition { get; set; }
        public bool LockViewer { get; set; }
        public int MagnifierHeight { get; set; }
        public int MagnifierWidth { get; set; }
        public float MagnifierZoomX { get; set; }
        public float MagnifierZoomY { get; set; }
        public MouseButton MouseButtonForMouseMode { get; set; }
        public ViewerMouseMode MouseMode { get; set; }
        public ViewerMouseWheelMode MouseWheelMode { get; set; }
        public bool OptimizeDrawingSpeed { get; set; }
        public bool PdfDisplayFormField { get; set; }
        public bool PdfEnableFileLinks { get; set; }
        public bool PdfEnableLinks { get; set; }
        public bool PdfShowDialogForPassword { get; set; }
        public Color RectBorderColor { get; set; }
        public int RectBorderSize { get; set; }
        public bool RectIsEditable { get; set; }
        public bool RegionsAreEditable { get; set; }
        public bool ScrollBars { get; set; }
        public short ScrollLargeChange { get; set; }
        public short ScrollSmallChange { get; set; }
        public bool SilentMode { get; set; }
        public double Zoom { get; set; }
        public bool ZoomCenterAtMousePosition { get; set; }
        public ViewerZoomMode ZoomMode { get; set; }
        public int ZoomStep { get; set; }

        /// <summary>Keeps the number; the stand-in has no licensing and unlocks nothing.</summary>
        public void SetLicenseNumber(string licenseKey) { licenseNumber = licenseKey; }

        public GdPictureStatus DisplayFromBitmap(Bitmap bitmap)
        {
            picture = bitmap;
            Invalidate();
            return bitmap == null ? GdPictureStatus.GenericError : GdPictureStatus.OK;
        }

        public GdPictureStatus Clear()
        {
            picture = null;
            Invalidate();
            return GdPictureStatus.OK;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Bitmap shown = picture;
            if (shown == null || shown.Width == 0 || shown.Height == 0) return;
            double scale = Math.Min((double)ClientSize.Width / shown.Width, (double)ClientSize.Height / shown.Height);
            int w = (int)(shown.Width * scale), h = (int)(shown.Height * scale);
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic;
            e.Graphics.DrawImage(shown, (ClientSize.Width - w) / 2, (ClientSize.Height - h) / 2, w, h);
        }
    }
}
