/*
 * Keeps one annotation's rendered appearance, either a bitmap or a string of vector path data, and
 * places it on the annotation canvas of its page in a WPF PDF viewer. Draw picks the bitmap or
 * vector path, wraps the result in a Viewbox, and then Attach adds that Viewbox to the page's
 * AnnotationHost canvas at EffectiveX/EffectiveY, hopping onto the dispatcher thread if needed.
 * Rendering, detaching, resizing and dimension changes all take the Mutex handed in by the owner,
 * which other tiles may share. PopulateVectorData must run before a vector render, because it
 * switches the tile into vector mode and reinterprets the offsets as its size. Multiply blending
 * uses a pixel shader over a brush of the page background, and drops to half opacity when the
 * shader fails.
 */
using System.Diagnostics;
using System.Windows.Controls;
using System.Windows.Threading;
using System.Windows;
using System.Windows.Media;
using System.IO;
using System.Text;
using System.Collections.Generic;
using System;
using System.Threading;

namespace pdftron.PDF.Details
{
    /// <summary>
    /// An <see cref="AnnotTile"/> holds the rendered visual of a single annotation on a page - either
    /// a bitmap or vector data - and places it on the page's annotation host canvas. Additional
    /// parameters allow this tile to report whether it is valid, removed or multiply blended.
    /// </summary>
    public partial class AnnotTile : IDisposable
    {
        /// <summary>
        /// Pixel size of the tile; both are also copied onto the Viewbox when rendering or
        /// resizing.
        /// </summary>
        public uint Width;
        public uint Height;
        public uint Stride;
        public string VectorData { get { return mVectorData; } }
        public uint PageNum;
        public ulong XPageLoc;
        public ulong YPageLoc;
        public uint Index; //Unique index of this annotation. The key is PageNum_AnnotIndex.
        public long XInPage;
        public long YInPage;
        public bool IsValid; //When this is either first constructed or if it looses the bitmap underneath it.
        public bool IsRemoved; //If this gets removed from the annotation control, set this flag to true
        /// <summary>
        /// Bitmap tiles sit at their page position plus the tile offset, for example XInPage 100
        /// and XOffset 3 give 103. Vector tiles use the page position alone, because
        /// PopulateVectorData zeroes their offsets.
        /// </summary>
        public long EffectiveX { get {
                long effectiveX;
                if (mIsVectorImage)
                    effectiveX = XInPage;
                else
                    effectiveX = XOffset + XInPage;
                return effectiveX;
            }
        }
        public long EffectiveY { get {
                long effectiveY;
                if (mIsVectorImage)
                    effectiveY = YInPage;
                else
                    effectiveY = YOffset + YInPage;
                return effectiveY;
            }
        }
        public bool IsVectorImage { get { return mIsVectorImage; } }
        /// <summary>
        /// True only while a visual exists and is parented, which Attach makes happen by adding it
        /// to a canvas.
        /// </summary>
        public bool IsAttached { get {
                return ((mVisualElement != null) && (mVisualElement.Parent != null));
            } }
        public Viewbox VisualElement { get { return mVisualElement; } }
        public int TileType;
        public ulong Key;
        private string mVectorData = null;
        private bool mIsVectorImage = false;
        /// <summary>
        /// Debug text: "|-|" marks an attached visual and "*-|" a detached one, [Y]/[N] is IsValid,
        /// and [VEC]/[BMP] is the render mode.
        /// </summary>
        public string Description { get {
                return String.Format("<Annot {0}_{1} ({2} x {3}) @({4},{5}) Off({6},{7}) {8} VAL={9} {10} />", PageNum, Index, Width, Height, XInPage, YInPage, XOffset, YOffset, IsAttached ? "|-|" : "*-|", IsValid ? "[Y]" : "[N]", mIsVectorImage ? "[VEC]" : "[BMP]");
            }
        }

        public bool IsMultiplyBlended { get { return mIsMultiplyBlend; } }

        #region PRIVATE
        private Viewbox mVisualElement;
        private MemoryStream mMemBufferStream;
        public int XOffset;
        public int YOffset;
        /// <summary>
        /// Owning manager; through its Parent viewer the tile reaches zoom, tiling pages, the
        /// dispatcher and the blending shader. Cleanup sets it to null.
        /// </summary>
        private AnnotManager mParent;
        private bool mIsMultiplyBlend = false;
        private bool mIsRendering = false;
        /// <summary>
        /// Supplied by the caller. System.Threading.Mutex can be re-entered by the thread that owns
        /// it, so calls that nest, such as RenderBitmap into Detach or Resize into
        /// ModifyDimensions, don't deadlock.
        /// </summary>
        private Mutex mSync;
        #endregion

        #region Methods

        /// <summary>
        /// Default constructor
        /// </summary>
        public AnnotTile (uint width, uint height, uint stride, uint page_num, uint annot_index, long annot_key, int x_offset, int y_offset, long x_in_page, long y_in_page, int tilesRemaining, AnnotManager parent, Mutex syncMutex)
        {
            // A new tile starts out invalid, not removed and in bitmap mode; the signed annotation
            // key is stored as unsigned.
            mParent = parent;
            mSync = syncMutex;
            Width = width;
            Height = height;
            PageNum = page_num;
            Index = annot_index;
            XInPage = x_in_page;
            YInPage = y_in_page;
            IsValid = false;
            Stride = stride;
            Key = (ulong)annot_key;
            XOffset = x_offset;
            YOffset = y_offset;
            mVectorData = null;
            mIsVectorImage = false;
            IsRemoved = false;
            mIsRendering = false;
        }

        /// <summary>
        /// Removed tiles are skipped. Rendering takes the lock, while Attach runs after the lock is
        /// released and may be deferred to the UI thread.
        /// </summary>
        public void Draw() {
            if (!IsRemoved) {
                if (mIsVectorImage) {
                    RenderVector();
                } else {
                    RenderBitmap();
                }
                Attach();
            }
        }

        private void Destroy ()
        {
            Cleanup ();
        }
        /// <summary>
        /// Builds an Image of Width x Height from CreateBitmapSource. When that source is null, the
        /// current visual stays as it is. Exceptions are only written to debug output, and the
        /// finally block always releases the lock.
        /// </summary>
        internal void RenderBitmap ()
        {
            this.mSync.WaitOne(); // lock
            mIsRendering = true;
            try
            {
                if (!mParent.Parent.IsDisposed())
                {
                    //create the image
                    Image img = new Image();
                    img.Width = Width;
                    img.Height = Height;
                    img.Source = CreateBitmapSource();
                    img.ClipToBounds = true;
                    if (img.Source != null) {
                        img.SnapsToDevicePixels = true;
                        img.UseLayoutRounding = true;
                        // Fallback once the shader has failed: the annotation is drawn half
                        // transparent instead of multiplied.
                        if (mIsMultiplyBlend && !mParent.IsMultiplyBlendingSupported)
                            img.Opacity = 0.5;
                        // A Viewbox with Fill stretch forces the content to exactly Width x
                        // Height, so later resizes only need to change the Viewbox size.
                        Viewbox viewbox = new Viewbox();
                        viewbox.Child = img;
                        viewbox.StretchDirection = StretchDirection.Both;
                        viewbox.Stretch = Stretch.Fill;
                        viewbox.Width = Width;
                        viewbox.Height = Height;
                        viewbox.ClipToBounds = true;
                        SetVisualElement(viewbox);
                        // Runs after SetVisualElement because MultiplyBlend applies its effect to
                        // mVisualElement.
                        if (mIsMultiplyBlend)
                            MultiplyBlend();
                    }
                }
            }
            catch (Exception ex)
            {
                Debug.WriteLine("Error in AnnotTile.RenderBitmap call");
                Debug.WriteLine(ex.Message);
                Debug.WriteLine(ex.StackTrace);
            } finally {
                this.mSync.ReleaseMutex();
                mIsRendering = false;
            }
        }
        /// <summary>
        /// Any negative argument falls back to zoom / PixelsPerUnitWidth. For example, zoom 1.5 and
        /// PixelsPerUnitWidth 0.75 give 2.0, so xScale -1 becomes 2.0 while a passed yScale of 1.0
        /// stays 1.0.
        /// </summary>
        internal void RenderVector (double xScale, double yScale, double strokeScaleX, double strokeScaleY) {
            this.mSync.WaitOne(); // lock
            Exception e = null;
            mIsRendering = true;
            try
            {
                if (!mParent.Parent.IsDisposed())
                {
                    double zoom = mParent.Parent.Zoom;
                    TilingPage tilingPage = mParent.Parent.GetTilingPage(PageNum);
                    double pixelsPerUnitWidth = mParent.Parent.PixelsPerUnitWidth;
                    double scale = zoom / pixelsPerUnitWidth;
                    string actualData = mVectorData;
                    // The parser turns the string stored by PopulateVectorData into a Grid of WPF
                    // shapes.
                    SVGParser _svgHelper = new SVGParser(actualData);
                    double strokeScaleXActual, strokeScaleYActual, xScaleActual, yScaleActual;
                    if (strokeScaleY >= 0) {
                        strokeScaleYActual = strokeScaleY;
                    } else {
                        strokeScaleYActual = scale;
                    }
                    if (strokeScaleX >= 0) {
                        strokeScaleXActual = strokeScaleX;
                    } else {
                        strokeScaleXActual = scale;
                    }
                    if (yScale >= 0) {
                        yScaleActual = yScale;
                    } else {
                        yScaleActual = scale;
                    }
                    if (xScale >= 0) {
                        xScaleActual = xScale;
                    } else {
                        xScaleActual = scale;
                    }
                    Grid imgGrid = _svgHelper.Draw(xScaleActual, yScaleActual, strokeScaleXActual, strokeScaleYActual);
                    Viewbox viewbox = new Viewbox();
                    viewbox.Stretch = Stretch.Fill;
                    viewbox.StretchDirection = StretchDirection.Both;
                    viewbox.Width = Width;
                    viewbox.Height = Height;
                    viewbox.ClipToBounds = true;
                    viewbox.Child = imgGrid;
                    // The grid gets the Viewbox size so that the Fill stretch maps it one to one.
                    imgGrid.SetValue (FrameworkElement.WidthProperty, viewbox.Width);
                    imgGrid.SetValue (FrameworkElement.HeightProperty, viewbox.Height);
                    SetVisualElement(viewbox);
                    if (mIsMultiplyBlend)
                        MultiplyBlend();
                }
            }
            catch (Exception ex)
            {
                e = ex;
                Debug.WriteLine("Error in AnnotTile.RenderVector call");
                Debug.WriteLine(ex.Message);
                Debug.WriteLine(ex.StackTrace);
            }
            finally
            {
                this.mSync.ReleaseMutex();
                mIsRendering = false;
            }
        }

        /// <summary>
        /// Passing -1 for every scale makes all four follow the viewer's current zoom.
        /// </summary>
        internal void RenderVector () {
            RenderVector(-1, -1, -1, -1);
        }

        delegate void VoidDelegate ();

        /// <summary>
        /// On the UI thread the visual is removed at once. From any other thread the removal is
        /// queued, and the current element is captured in a local so that a later change to
        /// mVisualElement can't change which element gets removed.
        /// </summary>
        internal void Detach ()
        {
            this.mSync.WaitOne(); // lock
            try
            {
                if ((mVisualElement != null) && (mVisualElement.Parent != null) && (mVisualElement.Dispatcher != null)) {
                    if (mVisualElement.Dispatcher.CheckAccess ()) {
                        Canvas c = (Canvas)mVisualElement.Parent;
                        if (c != null) {
                            c.Children.Remove(mVisualElement);
                        }
                    } else {
                        Viewbox element = mVisualElement;
                        mVisualElement.Dispatcher.BeginInvoke(new VoidDelegate (() => {
                            Canvas owner = element.Parent as Canvas;
                            if (owner != null) {
                                owner.Children.Remove(element);
                            }
                        }), DispatcherPriority.Normal, new object[] { });
                    }
                }
            }
            catch (Exception ex)
            {
                System.Diagnostics.Debug.WriteLine("Error detaching annotation tile.");
                System.Diagnostics.Debug.WriteLine(ex.Message);
                System.Diagnostics.Debug.WriteLine(ex.StackTrace);
            }
            finally
            {
                this.mSync.ReleaseMutex();
            }
        }

        /// <summary>
        /// Takes no lock and re-posts itself to the viewer dispatcher when called off the UI
        /// thread. A visual parented to a different canvas, for example after the page's host was
        /// rebuilt, is detached first, so it is never a child of two canvases.
        /// </summary>
        internal void Attach ()
        {
            if (mVisualElement != null)
            {
                if (mParent.Parent.Dispatcher.CheckAccess())
                {
                    Canvas add_to = mParent.Parent.GetTilingPage(PageNum).AnnotationHost;
                    if ((mVisualElement.Parent != null) && (((Canvas)mVisualElement.Parent) != add_to)) {
                        Debug.WriteLine (String.Format("Attach: Annot{0}_{1} - Detach before attach...", PageNum, Index));
                        Detach ();
                    }
                    SetPosition ();

                    if (!add_to.Children.Contains(mVisualElement))
                    {
                        add_to.Children.Add(mVisualElement);
                        mVisualElement.Name = String.Format ("Annot{0}_{1}", PageNum, Index);
                    }
                    // Z order follows the annotation index offset by one, so index 0 gets ZIndex
                    // 1.
                    Canvas.SetZIndex (mVisualElement, (int)Index + 1);
                }
                else
                    mParent.Parent.Dispatcher.BeginInvoke(new VoidDelegate(Attach), DispatcherPriority.Normal, new object[] { });
            }
        }

        /// <summary>
        /// Negative page positions are clamped to 0 and fractions are truncated, so -4.6 becomes 0
        /// and 12.7 becomes 12. A null visual throws here, and the exception is caught and logged.
        /// </summary>
        internal void ModifyDimensions (uint width, uint height, double x_in_page, double y_in_page, uint x_offset, uint y_offset)
        {
            this.mSync.WaitOne(); // lock
            try
            {
                XOffset = (int)x_offset;
                YOffset = (int)y_offset;
                Width = width;
                Height = height;
                double xPos = x_in_page < 0 ? 0 : x_in_page;
                double yPos = y_in_page < 0 ? 0 : y_in_page;
                XInPage = (long)xPos;
                YInPage = (long)yPos;
                mVisualElement.Width = width;
                mVisualElement.Height = height;
                PDFViewWPF parent = mParent.Parent;
                // The position and blend are refreshed only while the visual still belongs to the
                // page's current annotation host; otherwise only the fields and size change.
                if (parent.GetTilingPage(PageNum).AnnotationHost == mVisualElement.Parent) {
                    SetPosition ();
                    if (mIsMultiplyBlend)
                        MultiplyBlend ();
                } else {
                    Debug.WriteLine("The Annotation host canvas may no longer be valid.");
                }
            }
            catch (Exception ex)
            {
                Debug.WriteLine("Error setting zoomed dimensions for Annot{0}_{1} at ({2}, {3}) Xoff={4} Yoff={5}", PageNum, Index, XInPage, YInPage, XOffset, YOffset);
                Debug.WriteLine(ex.Message);
                Debug.WriteLine(ex.StackTrace);
                Debug.WriteLine(Description);
            }
            finally
            {
                this.mSync.ReleaseMutex();
            }
        }

        /// <summary>
        /// Reads the buffer from its start up to the first zero byte or its end, mapping each byte
        /// straight to a char. It then moves the offsets into the size, so XOffset 40 and YOffset
        /// 25 become Width 40 and Height 25 with both offsets 0, and marks the tile as vector.
        /// </summary>
        internal void PopulateVectorData()
        {
            if (this.mMemBufferStream != null) {
                StringBuilder sb = new StringBuilder();
                mMemBufferStream.Seek(0, SeekOrigin.Begin);
                for (uint i = 0; i < mMemBufferStream.Length; ++i) {
                    byte data = (byte)mMemBufferStream.ReadByte();
                    if (data == 0)
                        break;
                    sb.Append((char)data);
                }
                mVectorData = sb.ToString();
                this.Width = (uint)XOffset;
                this.XOffset = 0;
                this.Height = (uint)YOffset;
                this.YOffset = 0;
                mIsVectorImage = true;
            }
        }

        /// <summary>
        /// Setting the same element again does nothing. A different element first detaches the old
        /// one if it is attached, so no stale visual is left on the canvas.
        /// </summary>
        internal void SetVisualElement (Viewbox element)
        {
            if (this.mVisualElement != element) {
                if (IsAttached) {
                    Detach();
                    this.mVisualElement = null;
                }
                this.mVisualElement = element;
            }
        }

        /// <summary>
        /// New positions are rounded half to even before use, so 10 + 2.5 gives 12 while 11 + 2.5
        /// gives 14. The current offsets are passed through unchanged.
        /// </summary>
        internal void Resize(double width, double height, double deltaX, double deltaY)
        {
            this.mSync.WaitOne(); // lock
            try
            {
                if (!IsRemoved)
                {
                    double xScale = width / mVisualElement.Width;
                    double yScale = height / mVisualElement.Height;

                    ModifyDimensions((uint)width, (uint)height, Math.Round(XInPage + deltaX, 0, MidpointRounding.ToEven), Math.Round(YInPage + deltaY, 0, MidpointRounding.ToEven), (uint)XOffset, (uint)YOffset);
                }
            }
            catch (Exception ex)
            {
                Debug.WriteLine("Error in AnnotTile.Resize call");
                Debug.WriteLine(ex.Message);
                Debug.WriteLine(ex.StackTrace);
            }
            finally
            {
                this.mSync.ReleaseMutex();
            }
        }

        internal void ResetAnnotTileType () {
            mIsVectorImage = false;
        }

        internal void SetMultiplyBlend (bool multiply) {
            mIsMultiplyBlend = multiply;
        }

        // SetPosition () makes sure to
        //tell the visual where it really is
        internal void SetPosition ()
        {
            // Canvas.Left and Canvas.Top take the effective coordinates, so bitmap tiles include
            // their offsets.
            if (mVisualElement != null) {
                mVisualElement.SetValue (Canvas.LeftProperty, (double)EffectiveX);
                mVisualElement.SetValue (Canvas.TopProperty, (double)EffectiveY);
            }
        }

        /// <summary>
        /// Detach runs before mVisualElement is cleared because it needs that reference to remove
        /// the visual. Errors while closing the stream are ignored.
        /// </summary>
        internal void Cleanup ()
        {
            if (mMemBufferStream != null) {
                try {
                    mMemBufferStream.Close();
                } catch (Exception) { }
                mMemBufferStream = null;
            }
            Detach ();
            mVisualElement = null;
            mParent = null;
        }

        private void Lock () {
            this.mSync.WaitOne();
        }

        private void Unlock () {
            this.mSync.ReleaseMutex();
        }

        /// <summary>
        /// Create the VisualBrush backdrop over which this tile should be rendered. It uses the background Visual
        /// and turns it into a visual brush for this tile - getting the zoomed physical coordinates in the process
        /// </summary>
        /// <param name="background">The background image control for this page</param>
        /// <returns>The initialized VisualBrush</returns>
        private VisualBrush GetBackgroundBrush (Visual background)
        {
            VisualBrush backdrop = new VisualBrush(background);
            // Selects the tile's own area of the background. For example, EffectiveX 103,
            // EffectiveY 50 and a 40 x 20 tile take the rectangle (103,50,40,20) of the page and
            // stretch it over (0,0,40,20), so the background lines up under the annotation.
            Rect scaledPhysicalLocation = new Rect(EffectiveX, EffectiveY, Width, Height);
            backdrop.Viewbox = scaledPhysicalLocation;
            backdrop.ViewboxUnits = BrushMappingMode.Absolute;
            backdrop.Stretch = Stretch.Fill;
            Rect viewport = new Rect(0, 0, Width, Height);
            backdrop.Viewport = viewport;
            backdrop.ViewportUnits = BrushMappingMode.Absolute;
            backdrop.TileMode = TileMode.None;

            return backdrop;
        }

        /// <summary>
        /// The blend input is the page's TileHost, the rendered page content beneath the annotation
        /// canvas.
        /// </summary>
        private void MultiplyBlend () {
            VisualBrush brush = GetBackgroundBrush(mParent.Parent.GetTilingPage(PageNum).TileHost);
            MultiplyBlend (brush, mVisualElement);
        }

        /// <summary>
        /// Any existing effect is cleared first. If the shader can't be applied, multiply blending
        /// is switched off for the whole manager, so later bitmap renders use the 0.5 opacity
        /// fallback directly.
        /// </summary>
        private void MultiplyBlend (VisualBrush back, UIElement front) {
            try {
                front.Effect = null;
                BlendEffect blend = new BlendEffect();
                blend.SetShader (mParent.MultiplyBlendPixelShader);
                blend.BlendInput = back;
                front.Effect = blend;
            } catch (Exception ex) {
                front.Effect = null;
                Debug.WriteLine("Error using GPU rendering!");
                Debug.WriteLine(ex.Message);
                Debug.WriteLine(ex.StackTrace);
                mParent.IsMultiplyBlendingSupported = false;
                front.Opacity = 0.5;
            }
        }

        /// <summary>
        /// Releases the resources of this tile and detaches it from the canvas it was attached to.
        /// </summary>
        protected virtual void Dispose ([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // Only the disposing path cleans up; a call with false does nothing in this method.
            if(disposing) {
                Cleanup ();
            }
        }

        /// <summary>
        /// Cleans up and suppresses finalization.
        /// </summary>
        public void Dispose ()
        {
            Dispose (true);
            GC.SuppressFinalize (this);
        }
        #endregion
    }
}
