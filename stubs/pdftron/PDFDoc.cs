// Stand-in for the engine's document layer: PDFDoc, PageIterator and PageLabel over PDFsharp 6.2.4.
// A PDFDoc holds a PdfDocument (opened for modification) and the file's bytes, from which pages are
// imported into other documents and pages are rendered (PDFDraw).
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using pdftron.Common;
using pdftron.SDF;

namespace pdftron.PDF
{
    public partial class PDFDoc : IDisposable
    {
        internal PdfDocument Document;
        internal byte[] Bytes;
        PdfDocument importCopy;
        bool pagesChanged;

        static readonly FieldInfo SavedState = typeof(PdfDocument).GetField("_state", BindingFlags.NonPublic | BindingFlags.Instance);

        public PDFDoc() { Document = new PdfDocument(); }

        internal string FilePath = "";
        public string GetFileName() => FilePath;
        public PDFDoc(string filepath)
        {
            FilePath = filepath;
            try
            {
                Bytes = File.ReadAllBytes(filepath);
                Document = PdfReader.Open(new MemoryStream(Bytes), PdfDocumentOpenMode.Modify);
                // PDFsharp makes a page's PdfPage on first access; making all now keeps one object per page.
                for (int i = 0; i < Document.PageCount; i++) GC.KeepAlive(Document.Pages[i]);
            }
            catch (Exception ex)
            {
                throw new PDFNetException("Cannot open " + filepath + ": " + ex.Message, ex);
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public bool InitSecurityHandler() => true;

        public int GetPageCount() => Document.PageCount;

        /// <summary>The page (1-based), or null when there is no such page.</summary>
        public Page GetPage(int page_number)
            => page_number < 1 || page_number > Document.PageCount ? null : new Page(Document.Pages[page_number - 1], this);

        public PageIterator GetPageIterator() => new PageIterator(this, 1);

        public PageIterator GetPageIterator(int page_number) => new PageIterator(this, page_number);

        public void PageInsert(PageIterator where, Page page)
        {
            int at = Math.Max(0, Math.Min(where.Index - 1, Document.PageCount));
            Document.Pages.Insert(at, Importable(page));
            PagesChanged();
        }

        public void PagePushBack(Page page)
        {
            Document.Pages.Add(Importable(page));
            PagesChanged();
        }

        void PagesChanged()
        {
            pagesChanged = true;
            importCopy?.Dispose();
            importCopy = null;
        }

        /// <summary>The file as it stands: the bytes it was read from while its pages are unchanged.</summary>
        internal byte[] CurrentBytes() => Bytes != null && !pagesChanged ? Bytes : Snapshot();

        /// <summary>
        /// The document written to memory. PDFsharp writes a document once and then refuses changes;
        /// the engine goes on working on a saved document, so the state before the save is put back.
        /// </summary>
        internal byte[] Snapshot()
        {
            object state = SavedState?.GetValue(Document);
            var ms = new MemoryStream();
            Document.Save(ms, false);
            SavedState?.SetValue(Document, state);
            return ms.ToArray();
        }

        /// <summary>The page itself when it is this document's; else the same page of an import copy
        /// of its document, as PDFsharp imports only from documents opened for import.</summary>
        PdfPage Importable(Page page)
        {
            PDFDoc owner = page.Doc;
            if (owner == this) return page.PdfPage;
            if (owner.importCopy == null) owner.importCopy = PdfReader.Open(new MemoryStream(owner.CurrentBytes()), PdfDocumentOpenMode.Import);
            return owner.importCopy.Pages[page.GetIndex() - 1];
        }

        public void Save(string path, SDFDoc.SaveOptions flags)
        {
            FilePath = path;
            try
            {
                // Only e_linearized is read from flags, so the library's other save options, such
                // as e_incremental or e_remove_unused, change nothing here. A linearized save runs
                // the external qpdf tool on a plain copy instead of linearizing in the library
                // itself.
                if ((flags & SDFDoc.SaveOptions.e_linearized) == 0)
                {
                    File.WriteAllBytes(path, Snapshot());
                    return;
                }
                string plain = path + ".tmp";
                File.WriteAllBytes(plain, Snapshot());
                try { Linearize(plain, path); }
                finally { File.Delete(plain); }
            }
            catch (PDFNetException) { throw; }
            catch (Exception ex) { throw new PDFNetException("Cannot save " + path + ": " + ex.Message, ex); }
        }

        /// <summary>Writes a linearized copy through Debian's qpdf.</summary>
        static void Linearize(string source, string target)
        {
            var info = new ProcessStartInfo("qpdf", "--linearize \"" + source + "\" \"" + target + "\"")
            {
                UseShellExecute = false,
                RedirectStandardError = true,
                CreateNoWindow = true
            };
            using (Process p = Process.Start(info))
            {
                string err = p.StandardError.ReadToEnd();
                p.WaitForExit();
                // qpdf exits 3 when it succeeded with warnings.
                if (p.ExitCode != 0 && p.ExitCode != 3) throw new PDFNetException("qpdf failed: " + err);
            }
        }

        public Obj GetRoot() => Obj.Wrap(Document.Internals.Catalog, this);

        public SDFDoc GetSDFDoc() => new SDFDoc(this);

        /// <summary>The label range that holds the page, from the catalog's /PageLabels number tree.</summary>
        public PageLabel GetPageLabel(int page_num)
        {
            Obj labels = GetRoot()?.FindObj("PageLabels");
            int bestKey = -1;
            Obj best = null;
            FindLabel(labels, page_num - 1, ref bestKey, ref best, 0);
            return new PageLabel(best, bestKey + 1);
        }

        static void FindLabel(Obj node, int index, ref int bestKey, ref Obj best, int depth)
        {
            if (node == null || !node.IsDict() || depth > 32) return;
            Obj nums = node.FindObj("Nums");
            if (nums != null && nums.IsArray())
                for (int i = 0; i + 1 < nums.Size(); i += 2)
                {
                    int key = (int)nums.GetAt(i).GetNumber();
                    if (key <= index && key > bestKey) { bestKey = key; best = nums.GetAt(i + 1); }
                }
            Obj kids = node.FindObj("Kids");
            if (kids != null && kids.IsArray())
                for (int i = 0; i < kids.Size(); i++) FindLabel(kids.GetAt(i), index, ref bestKey, ref best, depth + 1);
        }

        public void Close() => Dispose();

        public void Dispose()
        {
            Document?.Dispose();
            importCopy?.Dispose();
            Document = null;
            importCopy = null;
        }
    }

    public partial class PageIterator
    {
        sealed class State { internal PDFDoc Doc; internal int Index; }

        internal unsafe PageIterator(PDFDoc doc, int index)
        {
            mp_imp = Handles.New<WrapPageIterator>(new State { Doc = doc, Index = index });
            mp_keep_alive = doc;
        }

        unsafe State It => (State)Handles.Get(mp_imp);

        internal int Index => It.Index;

        [return: MarshalAs(UnmanagedType.U1)]
        public bool HasNext() => It.Index <= It.Doc.GetPageCount();

        public void Next() => It.Index++;

        public Page Current() => It.Doc.GetPage(It.Index);

        public int GetPageNumber() => It.Index;

        public override bool Equals(object o) => o is PageIterator p && p.It.Doc == It.Doc && p.It.Index == It.Index;

        public override int GetHashCode() => It.Index;

        unsafe void Destroy()
        {
            if (mp_imp != null) Handles.Free(mp_imp);
            mp_imp = null;
        }
    }

    public partial class PageLabel
    {
        sealed class State { internal Obj Dict; internal int FirstPage; }

        internal unsafe PageLabel(Obj dict, int first_page)
        {
            mp_imp = dict == null ? null : Handles.New<nortezo.PDF.PageLabel>(new State { Dict = dict, FirstPage = first_page });
        }

        unsafe State Label => (State)Handles.Get(mp_imp);

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsValid() => mp_imp != null;

        public Style GetStyle()
        {
            Obj s = Label.Dict.FindObj("S");
            switch (s == null ? "" : s.GetName())
            {
                case "D": return Style.e_decimal;
                case "R": return Style.e_roman_uppercase;
                case "r": return Style.e_roman_lowercase;
                case "A": return Style.e_alphabetic_uppercase;
                case "a": return Style.e_alphabetic_lowercase;
                default: return Style.e_none;
            }
        }

        public string GetPrefix() => Label.Dict.FindObj("P")?.GetAsPDFText() ?? "";

        public int GetStart() => (int)(Label.Dict.FindObj("St")?.GetNumber() ?? 1);

        public int GetFirstPageNum() => Label.FirstPage;

        /// <summary>Prefix and number of the page in this label range, e.g. "A-iii".</summary>
        public string GetLabelTitle(int page_num)
        {
            int n = GetStart() + page_num - Label.FirstPage;
            switch (GetStyle())
            {
                case Style.e_decimal: return GetPrefix() + n;
                case Style.e_roman_uppercase: return GetPrefix() + Roman(n);
                case Style.e_roman_lowercase: return GetPrefix() + Roman(n).ToLowerInvariant();
                case Style.e_alphabetic_uppercase: return GetPrefix() + Letters(n);
                case Style.e_alphabetic_lowercase: return GetPrefix() + Letters(n).ToLowerInvariant();
                default: return GetPrefix();
            }
        }

        static string Roman(int n)
        {
            int[] values = { 1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1 };
            string[] digits = { "M", "CM", "D", "CD", "C", "XC", "L", "XL", "X", "IX", "V", "IV", "I" };
            var sb = new System.Text.StringBuilder();
            for (int i = 0; i < values.Length; i++)
                for (; n >= values[i]; n -= values[i]) sb.Append(digits[i]);
            return sb.ToString();
        }

        // A..Z, then AA..ZZ, AAA..: the letter repeats (n - 1) / 26 + 1 times.
        static string Letters(int n) => n < 1 ? "" : new string((char)('A' + (n - 1) % 26), (n - 1) / 26 + 1);

        unsafe void Dispose1()
        {
            if (mp_imp != null) Handles.Free(mp_imp);
            mp_imp = null;
        }
    }
}
