/*
 * Builds the sample PDF object by object with PdfSharp: three pages with a fixed MediaBox, a
 * page-label number tree and a named-destination tree in the catalog, and link annotations added
 * to each page's /Annots. Dict and Numbers build the dictionaries and number arrays that the other
 * steps use. AddLink registers each link as an indirect object and then lists its reference on the
 * page. The save comes last, after every link is in place.
 */
using PdfSharp.Pdf;
using PdfSharp.Pdf.Advanced;

namespace EvnoNex.Tests
{
    /// <summary>
    /// Writes the test PDF: three Letter pages (page 2 turned 90°), labels i, ii, A-5, and links on
    /// page 1 (GoTo page 3 with FitR, GoToR to other.pdf page 2, one 10 pt link), page 2 (a /Dest to
    /// page 1 by name) and page 3 (a hidden GoTo page 1).
    /// </summary>
    internal static class SamplePdf
    {
        internal static void Write(string path)
        {
            using (var doc = new PdfDocument())
            {
                PdfPage[] pages = { doc.AddPage(), doc.AddPage(), doc.AddPage() };
                // Setting /MediaBox on each page makes every page 612 x 792 pt, which is Letter
                // size.
                foreach (PdfPage p in pages) p.Elements["/MediaBox"] = Numbers(doc, 0, 0, 612, 792);
                pages[1].Elements["/Rotate"] = new PdfInteger(90);

                PdfDictionary catalog = doc.Internals.Catalog;
                // Labels start at page index 0 in lower-case Roman (i, ii) and at index 2 in
                // decimal with prefix "A-" starting at 5, so page 3 reads "A-5".
                catalog.Elements["/PageLabels"] = Dict(doc, "/Nums", new PdfArray(doc,
                    new PdfInteger(0), Dict(doc, "/S", new PdfName("/r")),
                    new PdfInteger(2), Dict(doc, "/S", new PdfName("/D"), "/P", new PdfString("A-"), "/St", new PdfInteger(5))));
                // The name "back" points at page 1 with FitR 0,392,306,792, which is the left half
                // of the page's width from y 392 up to its top edge.
                catalog.Elements["/Names"] = Dict(doc, "/Dests", Dict(doc, "/Names", new PdfArray(doc,
                    new PdfString("back"), new PdfArray(doc, pages[0].Reference, new PdfName("/FitR"), new PdfReal(0), new PdfReal(392), new PdfReal(306), new PdfReal(792)))));

                AddLink(doc, pages[0], Numbers(doc, 100, 600, 300, 700), "/A", Dict(doc, "/S", new PdfName("/GoTo"),
                    "/D", new PdfArray(doc, pages[2].Reference, new PdfName("/FitR"), new PdfReal(50), new PdfReal(50), new PdfReal(250), new PdfReal(150))));
                // A GoToR destination gives the page as an index, here 1, rather than a page
                // reference, because the target is another file.
                AddLink(doc, pages[0], Numbers(doc, 100, 400, 200, 450), "/A", Dict(doc, "/S", new PdfName("/GoToR"),
                    "/F", new PdfString("other.pdf"), "/D", new PdfArray(doc, new PdfInteger(1), new PdfName("/Fit"))));
                // A 10 x 10 pt link, small enough for the link scan to skip.
                AddLink(doc, pages[0], Numbers(doc, 100, 100, 110, 110), "/A", Dict(doc, "/S", new PdfName("/GoTo"),
                    "/D", new PdfArray(doc, pages[1].Reference, new PdfName("/Fit"))));
                AddLink(doc, pages[1], Numbers(doc, 0, 692, 100, 792), "/Dest", new PdfString("back"));
                PdfDictionary hidden = AddLink(doc, pages[2], Numbers(doc, 300, 300, 400, 400), "/A", Dict(doc, "/S", new PdfName("/GoTo"),
                    "/D", new PdfArray(doc, pages[0].Reference, new PdfName("/Fit"))));
                // /F 2 sets the annotation's Hidden flag.
                hidden.Elements["/F"] = new PdfInteger(2);
                doc.Save(path);
            }
        }

        static PdfDictionary AddLink(PdfDocument doc, PdfPage page, PdfArray rect, string key, PdfItem target)
        {
            PdfDictionary link = Dict(doc, "/Type", new PdfName("/Annot"), "/Subtype", new PdfName("/Link"), "/Rect", rect, key, target);
            // AddObject makes the dictionary an indirect object, which gives it the Reference that
            // /Annots lists.
            doc.Internals.AddObject(link);
            // A page's first link creates its /Annots array, and later links append to it.
            if (!(page.Elements["/Annots"] is PdfArray annots)) page.Elements["/Annots"] = annots = new PdfArray(doc);
            annots.Elements.Add(link.Reference);
            return link;
        }

        static PdfArray Numbers(PdfDocument doc, params double[] values)
        {
            var a = new PdfArray(doc);
            // Each value becomes a PdfReal, so integer coordinates are written as reals too.
            foreach (double v in values) a.Elements.Add(new PdfReal(v));
            return a;
        }

        static PdfDictionary Dict(PdfDocument doc, params object[] pairs)
        {
            var d = new PdfDictionary(doc);
            // Keys and values alternate, so even slots hold key names and odd slots hold PdfItems,
            // and the list needs an even count.
            for (int i = 0; i < pairs.Length; i += 2) d.Elements[(string)pairs[i]] = (PdfItem)pairs[i + 1];
            return d;
        }
    }
}
