// Stand-in parts of the engine's option and security classes that 009's own classes derive from or
// name: OptionsBase (a dictionary of settings), ConversionOptions, RectCollection, PDFACompliance's
// conformance levels, FilterReader, and StdSecurityHandler's remaining members.
using System.Collections.Generic;
using pdftron.SDF;

namespace pdftron.PDF
{
    public class OptionsBase
    {
        internal ObjSet mObjSet = new ObjSet();
        internal Obj mDict;

        public OptionsBase() { mDict = mObjSet.CreateDict(); }

        /// <summary>Puts the rectangles under name, as an array per page index.</summary>
        internal void insertRectCollection(string name, RectCollection regions, int index)
        {
            Obj pages = mDict.FindObj(name) ?? mDict.PutArray(name);
            while (pages.Size() <= index) pages.PushBackName("Null");
            Obj rects = mObjSet.CreateArray();
            foreach (Rect r in regions.Rects)
            {
                rects.PushBackNumber(r.x1); rects.PushBackNumber(r.y1); rects.PushBackNumber(r.x2); rects.PushBackNumber(r.y2);
            }
            ((PdfSharp.Pdf.PdfArray)pages.Item).Elements[index] = rects.Item;
        }
    }

    public class ConversionOptions : OptionsBase { }

    public class RectCollection
    {
        internal readonly List<Rect> Rects = new List<Rect>();

        public void AddRect(Rect to_add) => Rects.Add(to_add);

        public int GetNumRects() => Rects.Count;
    }

    public partial class PDFACompliance
    {
        public enum Conformance
        {
            e_Level1A = 1, e_Level1B, e_Level2A, e_Level2B, e_Level2U, e_Level3A, e_Level3B, e_Level3U, e_Level4, e_Level4E, e_Level4F
        }
    }
}

namespace pdftron.Filters
{
    public partial class FilterReader { }
}

namespace pdftron.SDF
{
    public partial class StdSecurityHandler
    {
        int keyLength = 128;
        int algorithm = (int)AlgorithmType.e_RC4_128;
        bool modified;

        public override void Initialize(SDFDoc doc, Obj encrypt_dict, int custom_data)
        {
            Obj length = encrypt_dict?.FindObj("Length");
            if (length != null) keyLength = (int)length.GetNumber();
        }

        /// <summary>
        /// Grants every permission without checking the document's /P flags or any password, unlike
        /// the library's standard handler.
        /// </summary>
        public override bool Authorize(Permission p) => true;

        public override bool GetPermission(Permission p) => true;

        /// <summary>
        /// Returns null where the library's standard handler builds the /Encrypt dictionary.
        /// </summary>
        public override Obj FillEncryptDict(SDFDoc doc) => null;

        public override int GetKeyLength() => keyLength;

        public override int GetEncryptionAlgorithmID() => algorithm;

        public override string GetHandlerDocName() => "Standard";

        public override bool IsModified() => modified;

        public override void SetModified(bool is_modified) { modified = is_modified; }

        public override void SetModified() { modified = true; }
    }
}
