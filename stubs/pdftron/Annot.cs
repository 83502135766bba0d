// Stand-in for the engine's annotation layer: Annot (and the Markup, TextMarkup and Line bases that
// 009's annotation classes derive from), Link's action, Action and Destination, over the annotation
// dictionaries of PDFsharp 6.2.4. An Annot's native pointer is a handle to its dictionary.
using System;
using System.Runtime.InteropServices;
using pdftron.SDF;

namespace pdftron.PDF
{
    public partial class Annot : IDisposable
    {
        /// <summary>Annotation subtypes, in the order of the PDF reference's table of annotation types.</summary>
        public enum Type
        {
            e_Text, e_Link, e_FreeText, e_Line, e_Square, e_Circle, e_Polygon, e_Polyline, e_Highlight,
            e_Underline, e_Squiggly, e_StrikeOut, e_Stamp, e_Caret, e_Ink, e_Popup, e_FileAttachment,
            e_Sound, e_Movie, e_Widget, e_Screen, e_PrinterMark, e_TrapNet, e_Watermark, e_3D, e_Redact,
            e_Projection, e_RichMedia, e_Unknown
        }

        /// <summary>Annotation flags; each value is the bit position in /F.</summary>
        public enum Flag
        {
            e_invisible, e_hidden, e_print, e_no_zoom, e_no_rotate, e_noView, e_read_only, e_locked,
            e_toggle_no_view, e_locked_contents
        }

        static readonly string[] SubtypeNames =
        {
            "Text", "Link", "FreeText", "Line", "Square", "Circle", "Polygon", "PolyLine", "Highlight",
            "Underline", "Squiggly", "StrikeOut", "Stamp", "Caret", "Ink", "Popup", "FileAttachment",
            "Sound", "Movie", "Widget", "Screen", "PrinterMark", "TrapNet", "Watermark", "3D", "Redact",
            "Projection", "RichMedia"
        };

        internal unsafe nortezo.SDF.Obj* mp_annot;
        internal object mp_keep_alive;

        public unsafe Annot(Obj d)
        {
            mp_annot = d == null ? null : d.mp_imp;
            mp_keep_alive = d?.mp_keep_alive;
        }

        public unsafe Annot(Annot ann)
        {
            mp_annot = ann.mp_annot;
            mp_keep_alive = ann.mp_keep_alive;
        }

        public unsafe Obj GetSDFObj() => mp_annot == null ? null : new Obj(mp_annot, mp_keep_alive);

        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsValid()
        {
            Obj o = GetSDFObj();
            return o != null && o.IsDict();
        }

        public new Type GetType()
        {
            Obj s = GetSDFObj().FindObj("Subtype");
            int i = s != null && s.IsName() ? Array.IndexOf(SubtypeNames, s.GetName()) : -1;
            return i < 0 ? Type.e_Unknown : (Type)i;
        }

        public Rect GetRect()
        {
            Obj r = GetSDFObj().FindObj("Rect");
            var rect = new Rect(r.GetAt(0).GetNumber(), r.GetAt(1).GetNumber(), r.GetAt(2).GetNumber(), r.GetAt(3).GetNumber());
            rect.Normalize();
            return rect;
        }

        public void SetRect(Rect r)
        {
            Obj a = GetSDFObj().PutArray("Rect");
            a.PushBackNumber(r.x1); a.PushBackNumber(r.y1); a.PushBackNumber(r.x2); a.PushBackNumber(r.y2);
        }

        int Flags()
        {
            Obj f = GetSDFObj().FindObj("F");
            return f != null && f.IsNumber() ? (int)f.GetNumber() : 0;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public bool GetFlag(Flag flag) => (Flags() & (1 << (int)flag)) != 0;

        public void SetFlag(Flag flag, [MarshalAs(UnmanagedType.U1)] bool value)
            => GetSDFObj().PutNumber("F", value ? Flags() | (1 << (int)flag) : Flags() & ~(1 << (int)flag));

        public static bool operator ==(Annot l, Annot r)
            => ReferenceEquals(l, null) ? ReferenceEquals(r, null) : !ReferenceEquals(r, null) && l.Equals(r);

        public static bool operator !=(Annot l, Annot r) => !(l == r);

        public override unsafe bool Equals(object o) => o is Annot a && a.mp_annot == mp_annot;

        public override unsafe int GetHashCode() => ((IntPtr)mp_annot).GetHashCode();

        /// <summary>Drops the pointer; the dictionary belongs to the document.</summary>
        protected unsafe void ReleaseNative()
        {
            mp_annot = null;
            mp_keep_alive = null;
        }

        protected virtual void Dispose(bool disposing) => ReleaseNative();

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    public partial class Markup : Annot
    {
        public Markup(Annot ann) : base(ann) { }

        public Markup(Obj d) : base(d) { }
    }

    public partial class TextMarkup : Markup
    {
        public TextMarkup(Annot ann) : base(ann) { }

        public TextMarkup(Obj d) : base(d) { }
    }

    public partial class Action
    {
        /// <summary>Action types, in the order of the PDF reference's table of action types.</summary>
        public new enum Type
        {
            e_GoTo, e_GoToR, e_GoToE, e_Launch, e_Thread, e_URI, e_Sound, e_Movie, e_Hide, e_Named,
            e_SubmitForm, e_ResetForm, e_ImportData, e_JavaScript, e_SetOCGState, e_Rendition, e_Trans,
            e_GoTo3DView, e_RichMediaExecute, e_Unknown
        }

        static readonly string[] TypeNames =
        {
            "GoTo", "GoToR", "GoToE", "Launch", "Thread", "URI", "Sound", "Movie", "Hide", "Named",
            "SubmitForm", "ResetForm", "ImportData", "JavaScript", "SetOCGState", "Rendition", "Trans",
            "GoTo3DView", "RichMediaExecute"
        };

        readonly Obj dict;
        readonly ObjSet owner;

        public Action(Obj in_obj) { dict = in_obj; }

        /// <summary>An action over a dictionary made in owner, which is kept with it.</summary>
        internal Action(Obj in_obj, ObjSet owner) : this(in_obj) { this.owner = owner; }

        public Obj GetSDFObj() => dict;

        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsValid() => dict != null && dict.IsDict() && dict.FindObj("S") != null;

        public new Type GetType()
        {
            Obj s = dict.FindObj("S");
            int i = s != null && s.IsName() ? Array.IndexOf(TypeNames, s.GetName()) : -1;
            return i < 0 ? Type.e_Unknown : (Type)i;
        }

        /// <summary>The destination of a GoTo or GoToR action, a named one looked up in the document's
        /// /Names /Dests tree or /Dests dictionary.</summary>
        public Destination GetDest()
        {
            Obj d = IsValid() ? dict.FindObj("D") : null;
            if (d != null && (d.IsName() || d.IsString()) && GetType() == Type.e_GoTo)
                d = Named(d.GetAsPDFText(), (dict.mp_keep_alive as PDFDoc)?.GetRoot());
            if (d != null && d.IsDict()) d = d.FindObj("D");
            return new Destination(d);
        }

        static Obj Named(string name, Obj root)
        {
            Obj names = root?.FindObj("Names");
            Obj tree = names != null && names.IsDict() ? names.FindObj("Dests") : null;
            Obj found = tree != null ? new NameTree(tree).GetValue(System.Text.Encoding.UTF8.GetBytes(name)) : null;
            Obj dests = root?.FindObj("Dests");
            return found ?? (dests != null && dests.IsDict() ? dests.FindObj(name) : null);
        }
    }

    public partial class Destination
    {
        public enum FitType { e_XYZ, e_Fit, e_FitH, e_FitV, e_FitR, e_FitB, e_FitBH, e_FitBV }

        readonly Obj arr;

        public Destination(Obj dest) { arr = dest; }

        public Obj GetSDFObj() => arr;

        /// <summary>True for an explicit destination whose first entry is a page dictionary.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsValid() => arr != null && arr.IsArray() && arr.Size() >= 2 && arr.GetAt(0).IsDict() && arr.GetAt(1).IsName();

        public Page GetPage() => new Page(arr.GetAt(0));

        public FitType GetFitType()
        {
            Enum.TryParse("e_" + arr.GetAt(1).GetName(), out FitType fit);
            return fit;
        }
    }
}

namespace pdftron.PDF.Annots
{
    public partial class Link
    {
        /// <summary>The link's /A action; a link with /Dest instead acts as a GoTo to it.</summary>
        public Action GetAction()
        {
            Obj link = GetSDFObj();
            Obj a = link.FindObj("A");
            if (a != null || link.FindObj("Dest") == null) return new Action(a);
            var set = new ObjSet();
            a = set.CreateDict();
            a.PutName("S", "GoTo");
            a.Put("D", link.FindObj("Dest"));
            // Its entries resolve through the link's document.
            a.mp_keep_alive = link.mp_keep_alive;
            return new Action(a, set);
        }
    }

    public partial class Line : Markup
    {
        public Line(Annot ann) : base(ann) { }

        public Line(Obj d) : base(d) { }
    }
}
