using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;


namespace EvnoNex
{
    /// <summary>
    /// Walks every link annotation in a PDF and reports each clickable area in raster pixels and as
    /// fractions of the page, plus its target page, target file and FitR region. One instance keeps
    /// one log buffer, so calls on the same instance must not overlap.
    /// </summary>
    internal class PdfLinkInspectorClass
    {
        #region Private members

        StringBuilder m_log = new StringBuilder();

        #endregion

        public PDFLinkResults GetPDFAnnotationLinks(string pdfFile, long ldpi, bool bInspectOnly)
        {
            PDFLinkResults rtn = new PDFLinkResults();

            rtn.result = CCResult.OK;

            // The log is cleared per call, so logText holds only this document's lines.
            m_log.Clear();

            pdftron.PDFNet.SetColorManagement(pdftron.PDFNet.CMSType.e_no_cms);

            try
            {
                using (pdftron.PDF.PDFDoc doc = new pdftron.PDF.PDFDoc(pdfFile))
                {
                    doc.InitSecurityHandler();

                    // Inspect every page of the document.
                    rtn.linksResults = InspectLinks(doc, ldpi, bInspectOnly);

                    rtn.logText = m_log.ToString();
                }
            }
            catch (pdftron.Common.PDFNetException ex)
            {
                rtn.result = CCResult.Error;
                rtn.message = ex.Message;
                Log("PDFTron error: {0}", ex.Message);
            }
            catch (Exception ex2)
            {
                rtn.result = CCResult.Error;
                rtn.message = ex2.Message;
                Log("Error: {0}", ex2.Message);
            }
            finally
            {
                // Terminate runs on success and on failure, so every call to this method ends the
                // PDFNet session.
                pdftron.PDFNet.Terminate();
            }

            return rtn;
        }

        #region Implementation

        /// <summary>
        /// Returns links in page order, then annotation order. A link is kept only when a target
        /// page number was resolved, so links with no action, no valid destination or no usable
        /// GoToR page never appear in the result.
        /// </summary>
        LinkResult[] InspectLinks(pdftron.PDF.PDFDoc doc, double targetDpi, bool bInspectOnly)
        {
            List<LinkResult> lrl = new List<LinkResult>();
            int num_pages = doc.GetPageCount();

            Log("Document pages: {0}", num_pages);
            Log("");

            // Cache the document's named destinations name tree (if any) once, so the TryGetTargetFitRRect()
            // can resolve named destinations without recreating the SDF object each time.
            // This is done here to avoid recreating the name tree for each page.
            pdftron.SDF.NameTree destsTree = TryGetDestsNameTree(doc);

            // PDFNet pages are 1-based, so the loop runs from 1 up to the page count inclusive.
            for (int page_i = 1; page_i <= num_pages; ++page_i)
            {
                pdftron.PDF.Page page = doc.GetPage(page_i);
            
                if (page != null && page.IsValid())
                {
                    string sourcePageName = GetPageDisplayLabel(doc, page_i);

                    (int cropWidthPx, int cropHeightPx) = CropPixelsAtDpi(page, targetDpi);

                    Log("linkRect.LeftPage {0}: name {1} target raster {2}x{3} @ {4} dpi", page_i, sourcePageName, cropWidthPx, cropHeightPx, targetDpi);
                    DumpPageSize(page);

                    int num_annots = page.GetNumAnnots();
                    for (int i_annot = 0; i_annot < num_annots; ++i_annot)
                    {
                        pdftron.PDF.Annot annot = page.GetAnnot(i_annot);

                        if (annot.IsValid() && annot.GetType() == pdftron.PDF.Annot.Type.e_Link)
                        {
                            pdftron.PDF.Annots.Link link = new pdftron.PDF.Annots.Link(annot);

                            pdftron.PDF.Rect rect = annot.GetRect();
                            pdftron.PDF.Action action = link.GetAction();

                            // Read flags once
                            bool fHidden = annot.GetFlag(pdftron.PDF.Annot.Flag.e_hidden);
                            bool fInvisible = annot.GetFlag(pdftron.PDF.Annot.Flag.e_invisible);
                            bool fNoView = annot.GetFlag(pdftron.PDF.Annot.Flag.e_noView);

                            // Compute raster visible rect for status
                            var (hasQuad, quadRectsPx) = GetVisualQuadsPx(page, annot, cropWidthPx, cropHeightPx);
                            // QuadPoints give the drawn areas when present. The /Rect is the
                            // fallback, scaled to the same raster size so both paths give pixels
                            // in the same space.
                            VisualRect visRectPx = hasQuad
                                ? UnionRects(quadRectsPx)
                                : ToPixels(LinkRectToVisualNormalized(page, annot.GetRect()), cropWidthPx, cropHeightPx);

                            // The status is only logged. It never decides whether a link is kept.
                            VisStatus status = ClassifyVisualRect(visRectPx, cropWidthPx, cropHeightPx,
                                                                  isHiddenOrInvisible: (fInvisible || fHidden),
                                                                  noView: fNoView);

                            Log("  Annot #{0} [Link] → px L={1:0} T={2:0} R={3:0} B={4:0}  status={5} flags: invisible={6} hidden={7} noView={8} actionValid={9} hasQP={10}",
                                i_annot + 1, visRectPx.Left, visRectPx.Top, visRectPx.Right, visRectPx.Bottom,
                                status, fInvisible, fHidden, fNoView, action.IsValid(), hasQuad);

                            
                            string skipReason;
                            // With minPx 30 at 300 dpi the minimum side is 30 * 72 / 300 = 7.2 pt.
                            // A link whose inflated rect is narrower or shorter than that is
                            // dropped before its action is read.
                            if (IsFlatLinkRegion(page, rect, targetDpi, out skipReason, 30.0))
                            {
                                Log("  Link #{0}: {1}\r\n\r\n", i_annot + 1, skipReason);
                                continue;   // Skip this link, it's not a clickable region
                            }

                            // The fractions are pixels divided by raster size. At 300 dpi a 612 pt
                            // wide page gives 2550 px, so Left 1275 px becomes 0.5. A zero-sized
                            // raster gives 0 instead of a division by zero.
                            VisualRect visRectPercents = new VisualRect
                            {
                                Left = cropWidthPx > 0 ? visRectPx.Left / cropWidthPx : 0,
                                Top = cropHeightPx > 0 ? visRectPx.Top / cropHeightPx : 0,
                                Right = cropWidthPx > 0 ? visRectPx.Right / cropWidthPx : 0,
                                Bottom = cropHeightPx > 0 ? visRectPx.Bottom / cropHeightPx : 0
                            };

                            Log("  Link #{0}: px L={1:0} T={2:0} R={3:0} B={4:0}  (norm L={5:0.###},T={6:0.###},R={7:0.###},B={8:0.###})",
                                i_annot + 1, visRectPx.Left, visRectPx.Top, visRectPx.Right, visRectPx.Bottom,
                                visRectPercents.Left, visRectPercents.Top, visRectPercents.Right, visRectPercents.Bottom);

                            Log("    PDF Rect: [{0:0.##}, {1:0.##}, {2:0.##}, {3:0.##}]",
                                rect.x1, rect.y1, rect.x2, rect.y2);

                            if (!action.IsValid())
                            {
                                Log("    Action: <none/invalid>");
                                Log("");
                                continue;
                            }

                            int tgtPageNum = -1;
                            string externalfileName = null;
                            VisualRect tgtRegionPx = new VisualRect();
                            VisualRect tgtRegionPercents = new VisualRect();
                            pdftron.PDF.Page tgtpage = null;




                            // Resolve destination: internal (GoTo) or remote (GoToR with filename)
                            pdftron.PDF.Destination dest = action.GetDest();
                            // Only an internal destination fills the target region. A remote link
                            // keeps an all-zero tgtRegionPercents.
                            if (dest.IsValid())
                            {
                                tgtpage = dest.GetPage();
                                // GetIndex is 1-based, so -1 here marks "no target" for the check
                                // before the result is added.
                                tgtPageNum = (tgtpage != null && tgtpage.IsValid()) ? tgtpage.GetIndex() : -1;
                                Log("    → Target Page: {0}", (tgtPageNum > 0) ? tgtPageNum.ToString() : "<invalid target page>");

                                // Handle ONLY FitR for clarity
                                if (tgtpage != null && tgtpage.IsValid() && TryGetTargetFitRRect(doc, action, destsTree, out var tgtRectPts))
                                {
                                    RectangleF mapped = MapRectToPixels(tgtpage, tgtRectPts, targetDpi);
                                    tgtRegionPx = new VisualRect
                                    {
                                        Left = mapped.Left,
                                        Top = mapped.Top,
                                        Right = mapped.Right,
                                        Bottom = mapped.Bottom
                                    };

                                    (int tgtW, int tgtH) = CropPixelsAtDpi(tgtpage, targetDpi);

                                    tgtRegionPercents = new VisualRect
                                    {
                                        Left = tgtW > 0 ? tgtRegionPx.Left / tgtW : 0,
                                        Top = tgtH > 0 ? tgtRegionPx.Top / tgtH : 0,
                                        Right = tgtW > 0 ? tgtRegionPx.Right / tgtW : 0,
                                        Bottom = tgtH > 0 ? tgtRegionPx.Bottom / tgtH : 0
                                    };

                                    Log("    Target Region (px):   L={0:0} T={1:0} R={2:0} B={3:0}",
                                        tgtRegionPx.Left, tgtRegionPx.Top, tgtRegionPx.Right, tgtRegionPx.Bottom);

                                    Log("    Target Region (norm): L={0:0.###} T={1:0.###} R={2:0.###} B={3:0.###}",
                                         tgtRegionPercents.Left, tgtRegionPercents.Top, tgtRegionPercents.Right, tgtRegionPercents.Bottom);
                                }
                            }
                            else // External link: keep explicit
                            {
                                Log("    Error: The link destination is invalid looking for external link");
                                // For GoToR, pageNumber stays 0 when /D is a name or the index is
                                // negative. 0 is not -1, so such a link is still added with target
                                // page 0.
                                if (action.GetType() == pdftron.PDF.Action.Type.e_GoToR && TryGetExternalLink(action, out var extLink))
                                {
                                    tgtPageNum = extLink.pageNumber;
                                    externalfileName = extLink.fileName;
                                }
                            }

                            if (tgtPageNum != -1)
                            {
                                // The label lookup uses the target page number, even for a remote
                                // file, so for GoToR links the label comes from this document's
                                // page labels.
                                sourcePageName = GetPageDisplayLabel(doc, tgtPageNum);

                                lrl.Add(new LinkResult
                                {
                                    pageNumber = page_i,
                                    targetPageName = sourcePageName,
                                    targetPageNumber = tgtPageNum,
                                    targetPDFFile = externalfileName,
                                    targetRectNorm = tgtRegionPercents,
                                    linkRect = visRectPx,
                                    linkPercents = visRectPercents
                                });

                                if (bInspectOnly)
                                {
                                    // In inspect-only mode the first resolved link ends the whole
                                    // scan, across all pages.
                                    return lrl.ToArray(); // Return on so you don't find the reflexive link back to the original page
                                }
                            }
                        }
                    }
                }
            }

            return lrl.ToArray();
        }


        /// <summary>
        /// Attempts to extract the target filename (/F) and target destination page number (/D[0]) from a GoToR action.
        /// Notes:
        /// - /F can be a string, a name, or a dictionary (file spec) with keys like /UF or /F.
        /// - /D can be directly an array, or a dictionary that contains /D.
        /// </summary>
        /// <param name="action"></param>
        /// <param name="link"></param>
        /// <returns></returns>
        public static bool TryGetExternalLink(pdftron.PDF.Action action, out ExternalLink link)
        {
            // Defaults: page 0 means no usable page was found, and a null region means there was
            // no FitR.
            link = new ExternalLink
            {
                pageNumber = 0,   // Target destination page number (1-based)
                region = null     // Target region FitR: left, bottom, right, up
            };

            // Guard
            if (action == null || !action.IsValid() || action.GetType() != pdftron.PDF.Action.Type.e_GoToR)
            {
                return false;
            }

            pdftron.SDF.Obj actionObj = action.GetSDFObj();
            if (actionObj == null)
            {
                return false;
            }

            // --- 1) Extract target filename from /F ---
            {
                string rtnName = "";

                // Common location
                pdftron.SDF.Obj fileSpec = actionObj.FindObj("F");

                if (fileSpec != null)
                {
                    // Case A: /F is a string (PDFDocEncoding) or a name
                    if (fileSpec.IsString() || fileSpec.IsName())
                    {
                        rtnName = fileSpec.GetAsPDFText();
                    }
                    // Case B: /F is a dictionary (file spec dictionary)
                    else if (fileSpec.IsDict())
                    {
                        // Prefer Unicode first if present
                        pdftron.SDF.Obj uf = fileSpec.FindObj("UF");
                        pdftron.SDF.Obj f = fileSpec.FindObj("F");

                        if (uf != null && (uf.IsString() || uf.IsName()))
                        {
                            rtnName = uf.GetAsPDFText();
                        }
                        else if (f != null && (f.IsString() || f.IsName()))
                        {
                            rtnName = f.GetAsPDFText();
                        }
                    }
                }

                // fileName is set to an empty string, never null, when /F is missing or has an
                // unreadable form.
                link.fileName = rtnName;
            }

            // --- 2) Extract target destination page number from /D[0] ---
            {
                pdftron.SDF.Obj destObj = actionObj.FindObj("D");
                if (destObj != null)
                {
                    // Some files wrap /D as a dict: { D: [ ... ] } (rare but possible)
                    if (destObj.IsDict())
                    {
                        pdftron.SDF.Obj inner = destObj.FindObj("D");
                        if (inner != null)
                            destObj = inner;
                    }

                    // Remote destinations are typically arrays: [pageIndex, <fit>, ...params]
                    if (destObj.IsArray() && destObj.Size() >= 2)
                    {
                        pdftron.SDF.Obj pageIndexObj = destObj.GetAt(0);

                        // --- Page (1-based) ---
                        if (pageIndexObj != null && pageIndexObj.IsNumber())
                        {
                            // Remote /D[0] is a 0-based page index, so 0 maps to page 1.
                            int zeroBased = (int)pageIndexObj.GetNumber();
                            if (zeroBased >= 0)
                                link.pageNumber = zeroBased + 1;
                            else
                                link.pageNumber = 0;
                        }

                        // --- FitR region: destObj[1] == /FitR ---
                        pdftron.SDF.Obj fitObj = destObj.GetAt(1);
                        if (fitObj != null && fitObj.IsName() &&
                            string.Equals(fitObj.GetName(), "FitR", StringComparison.Ordinal) &&
                            destObj.Size() >= 6)
                        {
                            double x1 = destObj.GetAt(2).GetNumber(); // left
                            double y1 = destObj.GetAt(3).GetNumber(); // bottom
                            double x2 = destObj.GetAt(4).GetNumber(); // right
                            double y2 = destObj.GetAt(5).GetNumber(); // top

                            // Normalize defensively
                            if (x2 < x1) { double t = x1; x1 = x2; x2 = t; }
                            if (y2 < y1) { double t = y1; y1 = y2; y2 = t; }

                            link.region = new pdftron.PDF.Rect(x1, y1, x2, y2); // [x1(left), y1(bottom), x2(right), y2(top)]
                        }
                    }
                    // Named dest is a name or string (rare for GoToR, but handle gracefully)
                    else if (destObj.IsName() || destObj.IsString())
                    {
                        link.pageNumber = 0;
                        link.region = null;
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Returns true when the link counts as too small to click. The test uses PDF points, so it
        /// does not depend on page rotation.
        /// </summary>
        private bool IsFlatLinkRegion(
            pdftron.PDF.Page page,
            pdftron.PDF.Rect clip,                  // the link rectangle (PDF page space, points)
            double targetDpi,                       // the DPI you're rendering at (e.g., 300)
            out string reason,                      // returns why it got skipped
            double minPx = 8.0,                     // minimum side length in pixels at target DPI
            double inflatePts = 1.5)                // optional inflate to include borders (0 to disable)
        {
            reason = "";

            // Inflate changes the caller's rect object. In InspectLinks that object is the same
            // rect logged afterwards as "PDF Rect", so the logged values include the padding.
            clip.Inflate(inflatePts, inflatePts);

            // Convert minimum pixels to PDF points at the target DPI
            // 1 point = 1/72 inch; at DPI = 72 → 1 point = 1 px
            // So minimal side (in points) = minPx * (72 / DPI)
            double pointsPerPixel = 72.0 / Math.Max(1.0, targetDpi);
            double minSide = minPx * pointsPerPixel;

            double width = Math.Max(0.0, clip.Width());
            double height = Math.Max(0.0, clip.Height());

            Log("Link Size: {0} x {1}", width, height);

            if (width < minSide || height < minSide)
            {
                reason = "too small";
                return true;
            }

            return false;
        }

        /// <summary>
        /// Maps a page-space rect to a top-left-origin pixel rect. The default matrix covers
        /// MediaBox origin, y flip and rotation, and scale applies DPI and UserUnit. Example: at
        /// 144 dpi, UserUnit 1, a 72 pt wide rect becomes 144 px.
        /// </summary>
        private static System.Drawing.RectangleF MapRectToPixels(pdftron.PDF.Page page, pdftron.PDF.Rect r, double dpi)
        {
            // 72 points == 1 inch, so scale factor = dpi/72
            double userUnit = page.GetUserUnitSize();
            double scale = (dpi / 72.0) * userUnit;

            // Account for MediaBox origin and Rotation: obtain a rotation matrix from page space
            pdftron.Common.Matrix2D m = page.GetDefaultMatrix(
                flip_y: true,
                box_type: pdftron.PDF.Page.Box.e_media,
                angle: page.GetRotation()
            );

            // Transform two corners, then take bounding box
            double x1 = r.x1, y1 = r.y1, x2 = r.x2, y2 = r.y2;
            // Convert the link rect in the page space to view space
            m.Mult(ref x1, ref y1);
            m.Mult(ref x2, ref y2);

            // Min and max are taken after transforming, because rotation or flip can swap which
            // corner ends up top-left.
            float left = (float)(Math.Min(x1, x2) * scale);
            float top = (float)(Math.Min(y1, y2) * scale);
            float right = (float)(Math.Max(x1, x2) * scale);
            float bottom = (float)(Math.Max(y1, y2) * scale);

            return new RectangleF(left, top, right - left, bottom - top);
        }

        /// <summary>
        /// Resolves a FitR target rectangle for GoTo destinations, supporting both:
        ///   - Local Dest arrays:            [ pageRef | pageIndex , /FitR, left, bottom, right, top ]
        ///   - Local named destinations:     /D stored as a name/string resolved via the provided names tree
        /// Returns false if the destination is invalid, not GoTo, or not FitR.
        /// </summary>
        private static bool TryGetTargetFitRRect(
            pdftron.PDF.PDFDoc doc,
            pdftron.PDF.Action action,
            pdftron.SDF.NameTree destsTree, // Optional; can be null. Why? We create this once per document in InspectLinks() to avoid recreating it for each link action.
            out pdftron.PDF.Rect targetRect)
        {
            targetRect = null;

            if (action == null || !action.IsValid())
            {
                return false;
            }

            // Handle only 'GoTo' actions
            if (action.GetType() != pdftron.PDF.Action.Type.e_GoTo)
            {
                return false;
            }

            pdftron.PDF.Destination dest = action.GetDest();
            if (!dest.IsValid())
            {
                // Named destination path: Dest := /D [...]
                pdftron.SDF.Obj d = action.GetSDFObj().FindObj("D");
                // A name or string /D means a named destination. It is looked up in the tree built
                // once per document.
                if (d != null && (d.IsString() || d.IsName()))
                {
                    // Requires an explicit names tree in the caller doc
                    if (destsTree != null && destsTree.IsValid())
                    {
                        // Convert PDF name or string to byte array (UTF-8).
                        byte[] keyBytes = System.Text.Encoding.UTF8.GetBytes(d.GetAsPDFText());
                        pdftron.SDF.Obj val = destsTree.GetValue(keyBytes);

                        if (val != null && !val.IsNull())
                        {
                            // A tree value may be a dictionary wrapping /D, or the destination
                            // array itself.
                            pdftron.SDF.Obj arrObj = val.IsDict() ? (val.FindObj("D") ?? val) : val;
                            dest = new pdftron.PDF.Destination(arrObj);
                        }
                    }
                }
            }

            if (!dest.IsValid() || dest.GetFitType() != pdftron.PDF.Destination.FitType.e_FitR)
            {
                return false;
            }

            // Parse FitR rectangle [left, bottom, right, top] directly from the /D array.
            pdftron.SDF.Obj arr = dest.GetSDFObj();
            // FitR needs page, /FitR and four numbers, so fewer than 6 entries cannot be parsed.
            if (arr == null || !arr.IsArray() || arr.Size() < 6)
            {
                return false;
            }

            // Indices: 0=page ref, 1=FitR, 2=left, 3=bottom, 4=right, 5=top
            double l = arr.GetAt(2).GetNumber();
            double b = arr.GetAt(3).GetNumber();
            double r = arr.GetAt(4).GetNumber();
            double t = arr.GetAt(5).GetNumber();

            // The corners are not reordered here, unlike in TryGetExternalLink. MapRectToPixels
            // takes min and max anyway.
            targetRect = new pdftron.PDF.Rect(l, b, r, t);
            return true;
        }

        /// <summary>
        /// Converts a PDF user-space link rect into normalized visual coordinates [0..1],
        /// accounting for /Rotate so 0,0 is top-left. Uses MediaBox as the origin for 0..1 scaling.
        /// Returns top-left × bottom-right in visual space.
        /// </summary>
        private static VisualRect LinkRectToVisualNormalized(pdftron.PDF.Page page, pdftron.PDF.Rect linkRect)
        {
            // Use MEDIA box as the 0..1 baseline
            pdftron.PDF.Rect baseBox = page.GetMediaBox();

            // A MediaBox of zero width or height makes the fractions below infinite or NaN.
            double bx = baseBox.Width();   // MediaBox width
            double by = baseBox.Height();  // MediaBox height

            // Normalize unrotated
            double u1 = (linkRect.x1 - baseBox.x1) / bx, 
                   v1 = (linkRect.y1 - baseBox.y1) / by;
            double u2 = (linkRect.x2 - baseBox.x1) / bx, 
                   v2 = (linkRect.y2 - baseBox.y1) / by;

            // Rotate to visual orientation
            pdftron.PDF.Page.Rotate rot = page.GetRotation(); // 0,90,180,270 (clockwise)
            (double X1, double Y1) = Rotate(u1, v1, rot);
            (double X2, double Y2) = Rotate(u2, v2, rot);

            return new VisualRect
            {
                Left   = Math.Min(X1, X2),
                Top    = Math.Min(Y1, Y2),
                Right  = Math.Max(X1, X2),
                Bottom = Math.Max(Y1, Y2)
            };
        }

        /// <summary>
        /// Maps a normalized unrotated point (origin bottom-left) to normalized visual space (origin top-left) for the given page rotation.
        /// </summary>
        internal static (double, double) Rotate(double u, double v, pdftron.PDF.Page.Rotate rot)
        {
            // Input uses a bottom-left origin, output a top-left origin. For example, at 0° the
            // point (0.25, 0.25) maps to (0.25, 0.75). Any unknown rotation is treated as 0°.
            switch (rot)
            {
                case pdftron.PDF.Page.Rotate.e_0:
                    return (u, 1.0 - v);
                case pdftron.PDF.Page.Rotate.e_90:
                    return (v, u);
                case pdftron.PDF.Page.Rotate.e_180:
                    return (1.0 - u, v);
                case pdftron.PDF.Page.Rotate.e_270:
                    return (1.0 - v, 1.0 - u);
                default:
                    return (u, 1.0 - v);
            }
        }

        /// <summary>
        /// Scales a normalized visual rect [0..1] by the raster width/height, returning pixels.
        /// </summary>
        static VisualRect ToPixels(VisualRect nrm, int imageWidthPx, int imageHeightPx)
        {
            return new VisualRect
            {
                Left   = nrm.Left   * imageWidthPx,
                Top    = nrm.Top    * imageHeightPx,
                Right  = nrm.Right  * imageWidthPx,
                Bottom = nrm.Bottom * imageHeightPx
            };
        }

        /// <summary>
        /// Computes the expected raster width/height at the given DPI for this page, respecting /UserUnit and rotation.
        /// </summary>
        static (int widthPx, int heightPx) CropPixelsAtDpi(pdftron.PDF.Page page, double dpi)
        {
            // The MediaBox keeps the raster size consistent with the MediaBox normalization used
            // for link rects. Example: 612 x 792 pt at 150 dpi gives 1275 x 1650 px, swapped to
            // 1650 x 1275 at 90° or 270°.
            pdftron.PDF.Rect mediaBox = page.GetMediaBox();       // points (72 per inch), drawing uses the media box

            double userUnit = page.GetUserUnitSize();           // typically 1.0 unless custom UserUnit
            double wIn = mediaBox.Width() * userUnit / 72.0;
            double hIn = mediaBox.Height() * userUnit / 72.0;
            int widthPx = (int)Math.Round(wIn * dpi);
            int heightPx = (int)Math.Round(hIn * dpi);

            pdftron.PDF.Page.Rotate rot = page.GetRotation();
            bool swap = (rot == pdftron.PDF.Page.Rotate.e_90 || rot == pdftron.PDF.Page.Rotate.e_270);
            return swap ? (heightPx, widthPx) : (widthPx, heightPx);
        }

        /// <summary>
        /// Returns visible quad rectangles (in image pixels) from /QuadPoints, or empty if absent/malformed.
        /// Each entry is a bounding rect covering the four corners of a quad (TL,TR,BR,BL).
        /// </summary>
        private static (bool ok, List<VisualRect> rectsPx) GetVisualQuadsPx(pdftron.PDF.Page page, pdftron.PDF.Annot annot, int imgW, int imgH)
        {
            VisualRect PtToPx(double px, double py)
            {
                // media-box-normalize
                pdftron.PDF.Rect baseBox = page.GetMediaBox();
                double nx = (px - baseBox.x1) / baseBox.Width();
                double ny = (py - baseBox.y1) / baseBox.Height();

                // rotate to visual (0,0 = top-left in visual space)
                pdftron.PDF.Page.Rotate rot = page.GetRotation();
                (double vx, double vy) pr = Rotate(nx, ny, rot);

                // scale to image pixels
                double x = pr.vx * imgW;
                double y = pr.vy * imgH;
                return new VisualRect { Left = x, Top = y, Right = x, Bottom = y };
            }

            pdftron.SDF.Obj quadPoints = annot.GetSDFObj().FindObj("QuadPoints");
            List<VisualRect> rects = new List<VisualRect>();
            // Fewer than 8 numbers cannot form one quad, so the caller falls back to /Rect.
            if (quadPoints == null || !quadPoints.IsArray() || quadPoints.Size() < 8)
            {
                return (false, rects);
            }
            // Only whole groups of 8 are read. Trailing numbers that do not fill a full quad are
            // ignored.
            for (int i = 0; i + 7 < quadPoints.Size(); i += 8)
            {
                // Read PDF user-space points: (x1,y1),(x2,y2),(x3,y3),(x4,y4)
                double x1 = quadPoints.GetAt(i + 0).GetNumber();
                double y1 = quadPoints.GetAt(i + 1).GetNumber();
                double x2 = quadPoints.GetAt(i + 2).GetNumber();
                double y2 = quadPoints.GetAt(i + 3).GetNumber();
                double x3 = quadPoints.GetAt(i + 4).GetNumber();
                double y3 = quadPoints.GetAt(i + 5).GetNumber();
                double x4 = quadPoints.GetAt(i + 6).GetNumber();
                double y4 = quadPoints.GetAt(i + 7).GetNumber();

                // Map to visual px
                VisualRect p1 = PtToPx(x1, y1);
                VisualRect p2 = PtToPx(x2, y2);
                VisualRect p3 = PtToPx(x3, y3);
                VisualRect p4 = PtToPx(x4, y4);

                double left = Math.Min(Math.Min(p1.Left, p2.Left), Math.Min(p3.Left, p4.Left));
                double top = Math.Min(Math.Min(p1.Top, p2.Top), Math.Min(p3.Top, p4.Top));
                double right = Math.Max(Math.Max(p1.Right, p2.Right), Math.Max(p3.Right, p4.Right));
                double bottom = Math.Max(Math.Max(p1.Bottom, p2.Bottom), Math.Max(p3.Bottom, p4.Bottom));

                rects.Add(new VisualRect
                {
                    Left = left,
                    Top = top,
                    Right = right,
                    Bottom = bottom
                });
            }
            return (rects.Count > 0, rects);
        }

        static VisualRect UnionRects(IEnumerable<VisualRect> rects)
        {
            // With an empty sequence the result keeps the infinities. The caller only calls this
            // when at least one quad exists.
            double left = double.PositiveInfinity, top = double.PositiveInfinity;
            double right = double.NegativeInfinity, bottom = double.NegativeInfinity;

            foreach (var r in rects)
            {
                left = Math.Min(left, r.Left);
                top = Math.Min(top, r.Top);
                right = Math.Max(right, r.Right);
                bottom = Math.Max(bottom, r.Bottom);
            }
            return new VisualRect { Left = left, Top = top, Right = right, Bottom = bottom };
        }

        enum VisStatus { Visible, Tiny, Outside, Hidden, NoView }

        /// <summary>
        /// Classifies a link's visible rect based on size/position and hidden/noView flags.
        /// </summary>
        private static VisStatus ClassifyVisualRect(VisualRect px, int imgW, int imgH,
                                                    bool isHiddenOrInvisible, bool noView)
        {
            // Flags take precedence over geometry. noView is checked before hidden, so a link with
            // both is reported as NoView.
            if (noView) return VisStatus.NoView;
            if (isHiddenOrInvisible) return VisStatus.Hidden;

            // Outside the page bounds?
            if (px.Right < 0 || px.Bottom < 0 || px.Left > imgW || px.Top > imgH)
                return VisStatus.Outside;

            // Tiny
            double w = Math.Max(0, px.Right - px.Left);
            double h = Math.Max(0, px.Bottom - px.Top);
            if (w < 1 || h < 1) return VisStatus.Tiny;

            return VisStatus.Visible;
        }

        /// <summary>
        /// Try, once per document, to get /Root/Names/Dests as a NameTree.
        /// Fallback: legacy /Root/Dests (dictionary).
        /// </summary>
        private static pdftron.SDF.NameTree TryGetDestsNameTree(pdftron.PDF.PDFDoc doc)
        {
            pdftron.SDF.Obj root = doc.GetRoot();
            if (root == null || !root.IsDict()) return null;

            // Modern: /Names /Dests (NameTree)
            pdftron.SDF.Obj names = root.FindObj("Names");
            pdftron.SDF.Obj dests = (names != null && names.IsDict()) ? names.FindObj("Dests") : null;

            // Legacy: /Dests (dict) – sometimes present directly at Root
            if (dests == null)
                dests = root.FindObj("Dests");

            if (dests != null && dests.IsDict())
            {
                return new pdftron.SDF.NameTree(dests);
            }
            return null;
        }

        private void DumpPageSize(pdftron.PDF.Page page)
        {
            // The CropBox is used only for this log. The raster size comes from the MediaBox, so
            // the two logged sizes can differ.
            pdftron.PDF.Rect sourceBox = page.GetCropBox();

            int pageNo = page.GetIndex();

            // Convert from PDF "user space points" → inches
            // (PDF points per inch = 72, unless UserUnit scales it)
            double widthPt = sourceBox.Width();
            double heightPt = sourceBox.Height();

            try
            {
                double userUnit = page.GetUserUnitSize();
                widthPt *= userUnit;
                heightPt *= userUnit;
            }
            catch
            {
                // Ignore (assume 1.0 → 72 pt per inch)
            }

            double widthIn = widthPt / 72.0;
            double heightIn = heightPt / 72.0;

            Log("CropBox: {0:0.##} x {1:0.##} pt  ({2:0.###} x {3:0.###} in)", widthPt, heightPt, widthIn, heightIn);

            // Also check if /Rotate changes the visual size
            pdftron.PDF.Page.Rotate rot = page.GetRotation();
            bool isSwapped = (rot == pdftron.PDF.Page.Rotate.e_90 || rot == pdftron.PDF.Page.Rotate.e_270);
            Log("Effective (with rotation {0}): {1:0.##} x {2:0.##} pt",
                rot,
                isSwapped ? heightPt : widthPt,
                isSwapped ? widthPt : heightPt);
        }

        // Logs to the string builder
        private void Log(string format, params object[] args)
        {
            // Without args the format string is appended as-is, so braces in a plain message do
            // not throw.
            string line = (args != null && args.Length > 0) ? string.Format(format, args) : format;
            m_log.AppendLine(line);
        }

        /// <summary>
        /// Returns the display label for a page (e.g., "ii", "2-3", "Cover"), or "Page N" fallback.
        /// </summary>
        private string GetPageDisplayLabel(pdftron.PDF.PDFDoc doc, int pageNum)
        {
            // Prefer the page label (matches viewer's page numbering)
            pdftron.PDF.PageLabel pl = doc.GetPageLabel(pageNum); // 1-based
            if (pl != null && pl.IsValid())
                return pl.GetLabelTitle(pageNum);
            return "Page " + pageNum;
        }
        #endregion
    }
}
