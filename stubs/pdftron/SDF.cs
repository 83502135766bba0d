// Stand-in for the engine's object layer (SDF): Obj, ObjSet, NameTree and SDFDoc over PDFsharp 6.2.4's
// object model. An Obj's native pointer is a handle to a PDFsharp item (see Handles).
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Advanced;
using pdftron.Common;

namespace pdftron.SDF
{
    public partial class Obj
    {
        internal unsafe Obj(PdfItem item, object keep_alive) : this(Handles.Of<nortezo.SDF.Obj>(Resolve(item, keep_alive)), keep_alive) { }

        internal unsafe PdfItem Item => Handles.Get(mp_imp) as PdfItem;

        /// <summary>An indirect object as the document's table holds it now (PDFsharp swaps page
        /// dictionaries for PdfPage objects there, while parsed references may still hold the first).</summary>
        internal static PdfItem Resolve(PdfItem item, object keep_alive)
        {
            if (!(item is PdfReference r)) return item;
            PdfDocument doc = (keep_alive as PDF.PDFDoc)?.Document;
            return (doc == null ? null : doc.Internals.GetObject(r.ObjectID)) ?? r.Value;
        }

        internal static Obj Wrap(PdfItem item, object keep_alive) => item == null ? null : new Obj(item, keep_alive);

        PdfDictionary Dict => Item as PdfDictionary ?? throw new PDFNetException("Obj is not a dictionary");

        PdfArray Arr => Item as PdfArray ?? throw new PDFNetException("Obj is not an array");

        internal static string Key(string key) => key.StartsWith("/") ? key : "/" + key;

        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsEqual(Obj to) => !ReferenceEquals(to, null) && ReferenceEquals(Item, to.Item);

        public override bool Equals(object o) => o is Obj other && IsEqual(other);

        public override int GetHashCode() => Item == null ? 0 : RuntimeHelpers.GetHashCode(Item);

        public new ObjType GetType()
        {
            switch (Item)
            {
                case PdfBoolean _: return ObjType.e_bool;
                case PdfNumber _: return ObjType.e_number;
                case PdfName _: return ObjType.e_name;
                case PdfString _: return ObjType.e_string;
                case PdfDictionary d: return d.Stream != null ? ObjType.e_stream : ObjType.e_dict;
                case PdfArray _: return ObjType.e_array;
                default: return ObjType.e_null;
            }
        }

        public bool IsNull() => GetType() == ObjType.e_null;
        public bool IsBool() => GetType() == ObjType.e_bool;
        public bool IsNumber() => GetType() == ObjType.e_number;
        public bool IsName() => GetType() == ObjType.e_name;
        public bool IsString() => GetType() == ObjType.e_string;
        public bool IsDict() => Item is PdfDictionary;
        public bool IsArray() => Item is PdfArray;
        public bool IsStream() => GetType() == ObjType.e_stream;

        public double GetNumber()
        {
            switch (Item)
            {
                case PdfInteger i: return i.Value;
                case PdfLongInteger l: return l.Value;
                case PdfReal r: return r.Value;
                default: throw new PDFNetException("Obj is not a number");
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public bool GetBool() => Item is PdfBoolean b ? b.Value : throw new PDFNetException("Obj is not a bool");

        public string GetName() => Item is PdfName n ? n.Value.Substring(1) : throw new PDFNetException("Obj is not a name");

        public string GetAsPDFText()
        {
            switch (Item)
            {
                case PdfString s: return s.Value;
                case PdfName n: return n.Value.Substring(1);
                default: throw new PDFNetException("Obj is not a string or name");
            }
        }

        public int Size()
        {
            switch (Item)
            {
                case PdfArray a: return a.Elements.Count;
                case PdfDictionary d: return d.Elements.Count;
                default: return 1;
            }
        }

        public Obj GetAt(int index) => Wrap(Arr.Elements[index], mp_keep_alive);

        public Obj FindObj(string key)
        {
            if (!(Item is PdfDictionary d)) return null;
            return Wrap(d.Elements[Key(key)], mp_keep_alive);
        }

        public Obj PutNumber(string key, double value) => Put(key, Math.Floor(value) == value && Math.Abs(value) < int.MaxValue ? (PdfItem)new PdfInteger((int)value) : new PdfReal(value));

        public Obj PutBool(string key, [MarshalAs(UnmanagedType.U1)] bool value) => Put(key, new PdfBoolean(value));

        public Obj PutName(string key, string name) => Put(key, new PdfName(Key(name)));

        public Obj PutString(string key, string value) => Put(key, new PdfString(value));

        public Obj PutText(string key, string value) => Put(key, new PdfString(value, PdfStringEncoding.Unicode));

        public Obj PutDict(string key) => Put(key, new PdfDictionary());

        public Obj PutArray(string key) => Put(key, new PdfArray());

        public Obj Put(string key, Obj obj) => Put(key, obj.Item);

        Obj Put(string key, PdfItem item)
        {
            Dict.Elements[Key(key)] = item;
            return Wrap(item, mp_keep_alive);
        }

        public void Erase(string key) => Dict.Elements.Remove(Key(key));

        public Obj PushBackNumber(double value)
        {
            var item = new PdfReal(value);
            Arr.Elements.Add(item);
            return Wrap(item, mp_keep_alive);
        }

        public Obj PushBackName(string name)
        {
            var item = new PdfName(Key(name));
            Arr.Elements.Add(item);
            return Wrap(item, mp_keep_alive);
        }

        /// <summary>
        /// The engine encodes buf through filter_chain before storing it; this stub ignores the
        /// chain and stores the bytes as given.
        /// </summary>
        public void SetStreamData(byte[] buf, Filters.Filter filter_chain)
        {
            var d = Dict;
            if (d.Stream == null) d.CreateStream(buf); else d.Stream.Value = buf;
        }
    }

    public partial class ObjSet
    {
        public unsafe ObjSet() { mp_imp = Handles.New<nortezo.SDF.ObjSet>(new List<PdfItem>()); }

        unsafe List<PdfItem> Items => (List<PdfItem>)Handles.Get(mp_imp);

        public Obj CreateDict() => Add(new PdfDictionary());

        public Obj CreateArray() => Add(new PdfArray());

        public Obj CreateName(string name) => Add(new PdfName(Obj.Key(name)));

        Obj Add(PdfItem item)
        {
            Items.Add(item);
            return new Obj(item, this);
        }

        unsafe void qur()
        {
            Handles.Free(mp_imp);
            mp_imp = null;
        }
    }

    public partial class NameTree
    {
        public unsafe NameTree(Obj name_tree)
        {
            mp_imp = name_tree == null ? null : (nortezo.SDF.NameTree*)name_tree.mp_imp;
            mp_keep_alive = name_tree?.mp_keep_alive;
        }

        unsafe Obj Root => mp_imp == null ? null : new Obj((nortezo.SDF.Obj*)mp_imp, mp_keep_alive);

        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsValid() => Root != null && Root.IsDict();

        public Obj GetSDFObj() => Root;

        /// <summary>The value stored under key, searching /Names and /Kids; null when absent.</summary>
        public Obj GetValue(byte[] key) => Find(Root, System.Text.Encoding.UTF8.GetString(key), 0);

        static Obj Find(Obj node, string key, int depth)
        {
            if (node == null || !node.IsDict() || depth > 32) return null;
            Obj names = node.FindObj("Names");
            if (names != null && names.IsArray())
                for (int i = 0; i + 1 < names.Size(); i += 2)
                    if (names.GetAt(i).GetAsPDFText() == key) return names.GetAt(i + 1);
            Obj kids = node.FindObj("Kids");
            if (kids != null && kids.IsArray())
                for (int i = 0; i < kids.Size(); i++)
                {
                    Obj found = Find(kids.GetAt(i), key, depth + 1);
                    if (found != null) return found;
                }
            return null;
        }

        unsafe void Destroy()
        {
            mp_imp = null;
            mp_keep_alive = null;
        }
    }

    public partial class SDFDoc
    {
        internal unsafe SDFDoc(PDF.PDFDoc doc)
        {
            mp_doc = Handles.New<nortezo.SDF.SDFDoc>(doc);
            mp_keep_alive = doc;
        }

        internal unsafe PDF.PDFDoc Doc => (PDF.PDFDoc)Handles.Get(mp_doc);

        public Obj CreateIndirectStream(Filters.FilterReader data, Filters.Filter filter_chain)
            => throw new PDFNetException("Streams from filters are not available in this stand-in");

        /// <summary>
        /// As in SetStreamData, filter_chain is ignored here: the bytes go into the new stream
        /// unencoded, where the engine would pass them through the chain.
        /// </summary>
        public Obj CreateIndirectStream(byte[] data, Filters.Filter filter_chain)
        {
            var dict = new PdfDictionary(Doc.Document);
            dict.CreateStream(data);
            Doc.Document.Internals.AddObject(dict);
            return Obj.Wrap(dict, Doc);
        }

        unsafe void Destroy()
        {
            if (mp_doc != null) Handles.Free(mp_doc);
            mp_doc = null;
        }
    }
}
