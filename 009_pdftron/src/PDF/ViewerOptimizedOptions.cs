using System;
using System.Linq;

namespace pdftron.PDF
{
    public class ViewerOptimizedOptions
    {
        /// <summary>
        /// Options dictionary that the setters below write into; it is internal so other library
        /// code can read it.
        /// </summary>
        internal SDF.Obj m_obj;
        /// <summary>
        /// Holding the set keeps the object set that created m_obj reachable for as long as these
        /// options are.
        /// </summary>
        private SDF.ObjSet m_objset;
        /// <summary>
        /// Create a ViewerOptimizedOptions class which can be used with PDFDoc.CreateViewerOptimizedCopy and/or
        /// PDFDoc.HttpLinearizationHintsRTF
        /// </summary>
        public ViewerOptimizedOptions()
        {
            SDF.ObjSet objs = new SDF.ObjSet();
            m_objset = objs;
            // Each setter adds one key to this dictionary; a key that is never set is simply
            // absent.
            m_obj = objs.CreateDict();
        }

        /// <summary>
        /// In documents that contain thumbnails (stored as Thumb, or Blend), a special hint stream 
        /// is generated which stores the cumulative object byte lengths for each thumbnail required 
        /// to render it - used to make loading of the first thumbnail faster.
        /// As a PDF can technically contain any number of thumbnails (which can be any percentage of a page size) 
        /// in order a generate a reasonable hint steam without consuming large amounts of space, we permit options 
        /// which control when a thumbnail can be omitted from the final stream.
        /// 
        /// Note: Specify thumbnail rendering thresholds as fractional quantities (under-sampling is expensive and 
        ///       quality is unacceptable). 
        /// </summary>
        /// <param name="threshold">
        /// Thresholds:
        /// 1.) Thumbnails consisting of one character of text (or no drawing at all) are skipped. 
        /// 1,000,000 complexity limit = nothing rendered, 0 complexity limit = all will be rendered.
        /// Default usage should be less than half a million.
        /// 2.) Any thumbnail larger than an area 256x256 (or smaller than 64x64) is not included 
        /// (as this size is targeted for document feature matches and this choice limits the size of the hint stream).
        /// </param>
        public void SetThumbnailRenderingThreshold(int threshold) 
        { 
            // The value is stored as given; the ranges described above are not checked here.
            m_obj.PutNumber("COMPLEXITY_THRESHOLD", threshold);
        }

        /// <summary>
        /// Specify a minimum number of thumbnails to be rendered despite falling below the specified complexity threshold/other criteria.
        /// </summary>
        public void SetMinimumInitialThumbnails(int initial_thumbs)
        {
            // Stored as given; zero or negative values are not rejected here.
            m_obj.PutNumber("MINIMUM_INITIAL_THUMBNAILS", initial_thumbs);
        }
        /// <summary>
        /// Specify a maximum dimension (or width for non-square thumbs) for the hinted thumbnail to fall within
        /// </summary>
        public void SetThumbnailSize(UInt32 size)
        {
            // The unsigned size is stored as a plain number under its own key.
            m_obj.PutNumber("THUMB_SIZE", size);
        }

        /// <summary>
        /// Specify which per-annotation overprint mode to use during document analysis. 
        /// By default PDFDoc.CreateViewerOptimized will assume an optimistic case (no overprint support),
        /// though PDFDoc.GetOverprint can also be used to guide which mode may be needed.
        /// Note: that maximizing linearization hint efficacy (by choosing a more pessimistic overprint mode) 
        ///       may increase chances of downstream validator complaints - if no or few pages actually use overprint.
        /// </summary>
        public void SetOverprint(PDFRasterizer.OverprintPreviewMode mode)
        {
            UtilityFunctions.SetOverprintMode(m_obj, mode);
            // Keeps this object, and with it m_objset, reachable until the call on m_obj has
            // returned.
            GC.KeepAlive(this);
        }
    }
}
