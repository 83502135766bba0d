// Stand-in for the engine's native half (nortezo), which is not in this code and is not served:
// the structs that 009's wrappers point at and the native helper functions they call. Geometry
// structs hold their numbers for real; the other structs are opaque handles that this stand-in
// never dereferences (see Handles).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace nortezo
{
    internal struct RefCountedObject { long _handle; }
    internal struct CommonRect { public double x1, y1, x2, y2; }
    internal struct iByteRange { long _handle; }
}
namespace nortezo.Common { internal struct Matrix2D { public double m_a, m_b, m_c, m_d, m_h, m_v; } }
namespace nortezo.Crypto
{
    internal struct iAlgorithmIdentifier { long _handle; }
    internal struct iAlgorithmParams { long _handle; }
    internal struct iObjectIdentifier { long _handle; }
    internal struct iX501AttributeTypeAndValue { long _handle; }
    internal struct iX501DistinguishedName { long _handle; }
    internal struct iX509Certificate { long _handle; }
    internal struct iX509Extension { long _handle; }
}
namespace nortezo.FDF
{
    internal struct FDFDoc { long _handle; }
    internal struct FDFField { long _handle; }
}
namespace nortezo.Filters { internal struct Filter { long _handle; } }
namespace nortezo.Layout
{
    internal struct RefCountedFlowDocBundle { long _handle; }
    internal struct RefCountedListBundle { long _handle; }
    internal struct RefCountedListItemBundle { long _handle; }
    internal struct iContentElement { long _handle; }
}
namespace nortezo.Office { internal struct iDOCXCompareResult { long _handle; } }
namespace nortezo.PDF
{
    internal struct Rect { public double x1, y1, x2, y2; long _pad; }
    internal struct QuadPoint { public double p1x, p1y, p2x, p2y, p3x, p3y, p4x, p4y; }
    internal struct Point { public double x, y; }
    internal struct Action
    {
        internal struct KeyStrokeActionResult { long _handle; }
        internal struct KeyStrokeEventData { long _handle; }
    }
    internal struct ActionParameter { long _handle; }
    internal struct Annots { internal struct RadioButtonGroup { long _handle; } }
    internal struct CMSSignatureOptions { long _handle; }
    internal struct CharData { int char_code; long _handle; }
    internal struct ColorPt { long _handle; }
    internal struct ContentReplacer { long _handle; }
    internal struct DigitalSignatureField { long _handle; }
    internal struct Field { long _handle; }
    internal struct Flattener { long _handle; }
    internal struct HTML2PDF
    {
        internal struct Proxy { long _handle; }
        internal struct TOCSettings { long _handle; }
        internal struct WebPageSettings { long _handle; }
    }
    internal struct Highlights { long _handle; }
    internal struct NativePdfDeviceContext { long _handle; }
    internal struct NativePdfDeviceContextEx { long _handle; }
    internal struct PDFDocInfo { long _handle; }
    internal struct PDFDocViewPrefs { long _handle; }
    internal struct PDFDraw { long _handle; }
    internal struct PDFRasterizer { long _handle; }
    internal struct PageLabel { long _handle; }
    internal struct PatternColor { long _handle; }
    internal struct TextExtractor
    {
        internal struct Line { long _handle; }
        internal struct Style { long _handle; }
        internal struct Word { long _handle; }
    }
    internal struct TextRange { long _handle; }
    internal struct TextSearch { long _handle; }
    internal struct TimestampingConfiguration { long _handle; }
    internal struct ViewChangeCollection { long _handle; }
    internal struct iCubicCurveBuilder { long _handle; }
    internal struct iDisallowedChange { long _handle; }
    internal struct iDocumentConversion { long _handle; }
    internal struct iEmbeddedTimestampVerificationResult { long _handle; }
    internal struct iGeometryCollection { long _handle; }
    internal struct iObjectIdentifier { long _handle; }
    internal struct iReflow { long _handle; }
    internal struct iShapedText { long _handle; }
    internal struct iTimestampingResult { long _handle; }
    internal struct iTrustVerificationResult { long _handle; }
    internal struct iVerificationOptions { long _handle; }
    internal struct iVerificationResult { long _handle; }
    internal struct iX501AttributeTypeAndValue { long _handle; }
    internal struct iX501DistinguishedName { long _handle; }
    internal struct iX509Certificate { long _handle; }
    internal struct iX509Extension { long _handle; }
}
namespace nortezo.PDF.OCG { internal struct Context { long _handle; } }
namespace nortezo.PDF.PDFUA { internal struct iPDFUAConformance { long _handle; } }
namespace nortezo.PDF.Struct
{
    internal struct ContentItem { long _handle; }
    internal struct SElement { long _handle; }
    internal struct STree { long _handle; }
}
namespace nortezo.SDF
{
    internal struct NameTree { long _handle; }
    internal struct Obj { long _handle; }
    internal struct ObjSet { long _handle; }
    internal struct SDFDoc { long _handle; }
    internal struct SecurityHandler { long _handle; }
    internal struct SecurityManager { long _handle; }
    internal struct iDocSnapshot { long _handle; }
    internal struct iResultSnapshot { long _handle; }
    internal struct iUndoManager { long _handle; }
}

/// <summary>Native memory and release functions of the engine, over the process heap.</summary>
internal static unsafe class Module1
{
    internal static void* @new(ulong size) => (void*)Marshal.AllocHGlobal((IntPtr)(long)size);
    internal static void delete(void* p, ulong size) { if (p != null) Marshal.FreeHGlobal((IntPtr)p); }
    /// <summary>Copy-constructs a matrix.</summary>
    internal static nortezo.Common.Matrix2D* ocm(nortezo.Common.Matrix2D* dst, nortezo.Common.Matrix2D* src) { *dst = *src; return dst; }
    /// <summary>Constructs a device context (no device here).</summary>
    internal static nortezo.PDF.NativePdfDeviceContext* pyd(nortezo.PDF.NativePdfDeviceContext* p) { *p = default; return p; }
    // Reference-counted objects: only handles are made here, so a release frees the handle.
    internal static void oft(nortezo.RefCountedObject* p) => Handles.Free(p);
    internal static void cst(nortezo.RefCountedObject* p) => Handles.Free(p);
    internal static void ReleaseRefCounted(nortezo.RefCountedObject* p) => Handles.Free(p);
    /// <summary>Releases a stream container.</summary>
    internal static void myy(void* container, uint flag) => Handles.Free(container);
}

internal static unsafe class nortezoHelpers
{
    internal static void* native_new(ulong size) => Module1.@new(size);
    internal static void native_delete(void* p, ulong size) => Module1.delete(p, size);
    internal static nortezo.PDF.Rect* construct_nortezoPDF_Rect(nortezo.PDF.Rect* p) { *p = default; return p; }
    internal static nortezo.PDF.Rect* construct_nortezoPDF_Rect(nortezo.PDF.Rect* p, nortezo.PDF.Rect* src) { *p = *src; return p; }
    internal static nortezo.PDF.QuadPoint* construct_nortezoPDF_QuadPoint(nortezo.PDF.QuadPoint* p) { *p = default; return p; }
    internal static bool nortezoRect_Contains(nortezo.CommonRect* r, double x, double y)
        => Math.Min(r->x1, r->x2) <= x && x <= Math.Max(r->x1, r->x2) && Math.Min(r->y1, r->y2) <= y && y <= Math.Max(r->y1, r->y2);
    internal static nortezo.SDF.SecurityManager* sm_instance() => Handles.New<nortezo.SDF.SecurityManager>(new object());
}

internal static unsafe class NativeMethods
{
    internal static void pdftronPDFNET_decrementObjRefCount(nortezo.RefCountedObject* p) => Handles.Free(p);
    /// <summary>
    /// Always gives null, so a text style has no font dictionary here, unlike the library, whose
    /// TextExtractor style returns the font's dictionary.
    /// </summary>
    internal static nortezo.SDF.Obj* StyleGetFont(nortezo.PDF.TextExtractor.Style* style) => null;
}

internal static unsafe class UtilityFunctions
{
    internal static void ReleaseRef(nortezo.RefCountedObject* p) => Handles.Free(p);
    internal static void SetOverprintMode(pdftron.SDF.Obj options, pdftron.PDF.PDFRasterizer.OverprintPreviewMode mode)
        => options.PutNumber("OverprintMode", (int)mode);
}

internal static unsafe class NativeHeap
{
    internal static void Delete(void* p) { if (p != null) Marshal.FreeHGlobal((IntPtr)p); }
}

/// <summary>
/// The stand-in's "native" objects are managed objects; a pointer to an opaque nortezo struct is
/// a GC handle to the object, so 009's wrappers can keep holding pointers.
/// </summary>
internal static unsafe class Handles
{
    internal static T* New<T>(object target) where T : unmanaged
        => (T*)GCHandle.ToIntPtr(GCHandle.Alloc(target));
    /// <summary>One weak handle per object (the wrappers' keep-alive holds the object), so equal
    /// pointers mean the same object.</summary>
    internal static T* Of<T>(object target) where T : unmanaged
    {
        if (target == null) return null;
        return (T*)Cache.GetValue(target, t => new Box(GCHandle.ToIntPtr(GCHandle.Alloc(t, GCHandleType.Weak)))).Handle;
    }

    static readonly ConditionalWeakTable<object, Box> Cache = new ConditionalWeakTable<object, Box>();

    sealed class Box
    {
        internal readonly IntPtr Handle;
        internal Box(IntPtr handle) { Handle = handle; }
        ~Box() { GCHandle.FromIntPtr(Handle).Free(); }
    }

    internal static object Get(void* p)
        => p == null ? null : GCHandle.FromIntPtr((IntPtr)p).Target;
    internal static void Free(void* p)
    {
        if (p != null) GCHandle.FromIntPtr((IntPtr)p).Free();
    }
}
