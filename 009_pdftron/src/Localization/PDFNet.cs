/*
 * Declares opaque value types whose byte size comes from StructLayout Size rather than from their
 * fields, along with public enums, delegate signatures and three small classes. Each struct holds
 * one private long or int. That field sets the alignment and keeps the struct non-empty, while the
 * declared Size reserves the remaining bytes untyped. No member here reads or writes those bytes,
 * so each struct contributes only size, alignment and a distinct type identity. The classes pair a
 * raw pointer with an object reference. The enums carry meaning through their numeric values,
 * which come from declaration order unless set explicitly.
 */
using global::System;

/// <summary>
/// Reserves 57 bytes, of which the long field covers only the first 8, leaving 49 untyped; the long
/// also gives the struct 8-byte alignment. Copies, sizeof and pointer arithmetic over this type use
/// the declared Size, so changing the number changes every such layout. NativeCppClass marks the
/// type as unmanaged, and UnsafeValueType flags it as containing an unmanaged array that might
/// overflow.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 57)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock57
{
    /// <summary>
    /// Nothing in this file reads the field; it sets alignment and nothing else. Replacing it with
    /// an int would drop the struct to 4-byte alignment and could shift its position inside any
    /// enclosing sequential layout.
    /// </summary>
    private long _data;
}
/// <summary>
/// 58 bytes, one more than OpaqueBlock57. The two are separate types, so a value of one cannot be
/// assigned to the other even though their layouts nearly match.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 58)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock58
{
    private long _data;
}
/// <summary>
/// 84 bytes in total: 8 typed by the long, 76 untyped after it.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 84)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock84
{
    private long _data;
}
/// <summary>
/// 87 bytes requested, 79 of them past the long field.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 87)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock87
{
    private long _data;
}
/// <summary>
/// Attributes are listed here in a different order from OpaqueBlock87 above, but C# gives attribute
/// order no meaning, so this struct differs from its neighbours only in Size: 88 bytes, 80 untyped.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 88)]
[global::System.Runtime.CompilerServices.UnsafeValueType]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueBlock88
{
    private long _data;
}
/// <summary>
/// 89 bytes, 81 after the field.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 89)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock89
{
    private long _data;
}
/// <summary>
/// 95 bytes, 87 after the field.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 95)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock95
{
    private long _data;
}
/// <summary>
/// 96 bytes would hold twelve longs, yet only the first is declared; the other 88 bytes have no
/// field.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 96)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock96
{
    private long _data;
}
/// <summary>
/// 98 bytes, 90 after the field.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 98)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock98
{
    private long _data;
}
/// <summary>
/// 102 bytes, 94 after the field; attribute order again differs without effect.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 102)]
[global::System.Runtime.CompilerServices.UnsafeValueType]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueBlock102
{
    private long _data;
}
/// <summary>
/// 103 bytes, 95 after the field.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 103)]
[global::System.Runtime.CompilerServices.UnsafeValueType]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueBlock103
{
    private long _data;
}
/// <summary>
/// The largest of the OpaqueBlock series: 107 bytes, with 99 following the long.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 107)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct OpaqueBlock107
{
    private long _data;
}
/// <summary>
/// Uses an int field, so alignment is 4 rather than 8. It reserves 20 bytes, 16 past the int, and
/// carries NativeCppClass without the UnsafeValueType flag that the OpaqueBlock structs have.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 20)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord20
{
    /// <summary>
    /// Only the first 4 of the struct's 20 bytes are typed.
    /// </summary>
    private int _data;
}
/// <summary>
/// 28 bytes: 4 typed, 24 untyped.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 28)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord28
{
    private int _data;
}
/// <summary>
/// 52 bytes: 4 typed, 48 untyped.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 52)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord52
{
    private int _data;
}
/// <summary>
/// 68 bytes: 4 typed, 64 untyped.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 68)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord68
{
    private int _data;
}
/// <summary>
/// 76 bytes: 4 typed, 72 untyped; the largest of the first IntRecord run.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 76)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord76
{
    private int _data;
}
/// <summary>
/// Same Size and field as IntRecord20 but a separate type. A value of one cannot be passed where
/// the other is expected without an explicit reinterpretation such as a pointer cast.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 20)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord20B
{
    private int _data;
}
/// <summary>
/// Matches IntRecord28 byte for byte while staying a distinct type.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 28)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord28B
{
    private int _data;
}
/// <summary>
/// 36 bytes, 32 past the int; no earlier IntRecord shares this size.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 36)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord36
{
    private int _data;
}
/// <summary>
/// 44 bytes, 40 past the int.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 44)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord44
{
    private int _data;
}
/// <summary>
/// Layout twin of IntRecord52, kept separate by name.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 52)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord52B
{
    private int _data;
}
/// <summary>
/// 60 bytes, 56 past the int.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 60)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord60
{
    private int _data;
}
/// <summary>
/// Layout twin of IntRecord68.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 68)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord68B
{
    private int _data;
}
/// <summary>
/// Layout twin of IntRecord76.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 76)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord76B
{
    private int _data;
}
/// <summary>
/// The smallest IntRecord: 12 bytes, 8 of them after the int.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 12)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IntRecord12
{
    private int _data;
}
/// <summary>
/// 64 bytes with a long field, so 8-byte aligned with 56 untyped bytes.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 64)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct EHExceptionRecord
{
    private long _data;
}
/// <summary>
/// Size 4 equals the int field exactly, so no untyped bytes remain. HINSTANCE__ and HWND__ below
/// have the same shape but are distinct types, which keeps values of one from being used as
/// another.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 4)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct HDC__
{
    private int _data;
}
/// <summary>
/// Same 4-byte, int-only layout as HDC__.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 4)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct HINSTANCE__
{
    private int _data;
}
/// <summary>
/// Same 4-byte, int-only layout as HDC__.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 4)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct HWND__
{
    private int _data;
}
/// <summary>
/// 8 bytes, exactly the long field, with nothing left over. ICorRuntimeHost and IUnknown below
/// match it byte for byte.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct ICLRRuntimeHost
{
    private long _data;
}
/// <summary>
/// Identical layout to ICLRRuntimeHost, kept apart by type.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct ICorRuntimeHost
{
    private long _data;
}
/// <summary>
/// Identical layout to ICLRRuntimeHost, kept apart by type.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct IUnknown
{
    private long _data;
}
/// <summary>
/// 16 bytes with a long field: the first 8 are typed, the second 8 are not.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct _EXCEPTION_POINTERS
{
    private long _data;
}
/// <summary>
/// 16 bytes with an int field, so 4-byte aligned with 12 untyped bytes, and flagged
/// UnsafeValueType. __s_GUID below repeats this layout exactly.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct _GUID
{
    private int _data;
}
/// <summary>
/// Same size, field and flags as _GUID; being a separate type, the two cannot be assigned to each
/// other.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct __s_GUID
{
    private int _data;
}
/// <summary>
/// 16 bytes aligned to 8, the same footprint as _EXCEPTION_POINTERS.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct __std_exception_data
{
    private long _data;
}
/// <summary>
/// 220 bytes behind a single int, leaving 216 untyped. This is the largest untyped span among the
/// int-aligned structs in this file.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 220)]
[global::System.Runtime.CompilerServices.UnsafeValueType]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct _devicemodeW
{
    private int _data;
}
/// <summary>
/// 36 bytes, int-aligned, flagged UnsafeValueType.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 36)]
[global::System.Runtime.CompilerServices.UnsafeValueType]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct _s__RTTIBaseClassDescriptor
{
    private int _data;
}
/// <summary>
/// 20 bytes, int-aligned, 16 untyped.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 20)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct _s__RTTIClassHierarchyDescriptor
{
    private int _data;
}
/// <summary>
/// Also 36 bytes, like _s__RTTIBaseClassDescriptor, but without the UnsafeValueType flag; the sizes
/// match while the attributes differ.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 36)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct _s__RTTICompleteObjectLocator2
{
    private int _data;
}
/// <summary>
/// 28 bytes, int-aligned, 24 untyped.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 28)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct _s__ThrowInfo
{
    private int _data;
}
/// <summary>
/// The first of fifteen 8-byte records, A through O. Each is exactly one long with no spare bytes,
/// so they differ only by name, and the type system keeps them from being interchanged.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8A
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8B
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8C
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8D
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8E
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8F
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8G
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8H
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8I
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8J
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8K
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8L
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8M
{
    private long _data;
}
/// <summary>
/// Same 8-byte layout as OpaqueRecord8A.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8N
{
    private long _data;
}
/// <summary>
/// Last of the fifteen 8-byte records.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
[global::System.Runtime.CompilerServices.NativeCppClass]
internal struct OpaqueRecord8O
{
    private long _data;
}
/// <summary>
/// 60 bytes behind one int, flagged UnsafeValueType.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 60)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct tagLOGFONTA
{
    private int _data;
}
/// <summary>
/// 92 bytes, compared with 60 for tagLOGFONTA. Both declare the same single int, so the 32-byte
/// difference lies entirely in the untyped tail.
/// </summary>
[global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 92)]
[global::System.Runtime.CompilerServices.NativeCppClass]
[global::System.Runtime.CompilerServices.UnsafeValueType]
internal struct tagLOGFONTW
{
    private int _data;
}

namespace Localization
{
    /// <summary>
    /// 8 bytes, exactly one long; the only type declared in namespace Localization.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct LanguageSupport
    {
        private long _data;
    }
}

namespace Gdiplus
{
    /// <summary>
    /// Inside namespace Gdiplus the simple name Bitmap resolves to this 24-byte struct. It is a
    /// different type from System.Drawing.Bitmap, which PDFViewThumbAsyncDelegate names in full.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct Bitmap
    {
        private long _data;
    }
    /// <summary>
    /// 32 bytes, 24 past the long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 32)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct BitmapData
    {
        private long _data;
    }
    /// <summary>
    /// 12 bytes, int-aligned, flagged UnsafeValueType.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 12)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    internal struct ColorPalette
    {
        private int _data;
    }
    /// <summary>
    /// 24 bytes, 8-byte aligned.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct GdiplusStartupInput
    {
        private long _data;
    }
    /// <summary>
    /// 16 bytes, 8-byte aligned, so 8 bytes smaller than GdiplusStartupInput.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct GdiplusStartupOutput
    {
        private long _data;
    }
    /// <summary>
    /// 16 bytes with an int field, so 4-byte aligned, unlike the long-based structs around it.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct Rect
    {
        private int _data;
    }
}

namespace boost
{
    /// <summary>
    /// 24 bytes with a long field.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct bad_weak_ptr
    {
        private long _data;
    }
    /// <summary>
    /// 72 bytes flagged UnsafeValueType. thread_exception, thread_resource_error and
    /// boost.system.system_error below share this exact size and flags.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 72)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    internal struct lock_error
    {
        private long _data;
    }
    /// <summary>
    /// Same 72-byte layout as lock_error.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 72)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    internal struct thread_exception
    {
        /// <summary>
        /// The field occupies 8 of the 72 bytes; 64 are untyped.
        /// </summary>
        private long _data;
    }
    /// <summary>
    /// Same 72-byte layout as lock_error.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 72)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    internal struct thread_resource_error
    {
        private long _data;
    }
}

namespace boost.exception_detail
{
    /// <summary>
    /// 8 bytes, exactly one long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct clone_base
    {
        private long _data;
    }
}

namespace boost.gregorian
{
    /// <summary>
    /// The first of five 24-byte structs in this namespace. All five have the same long field and
    /// size, and they are kept apart only by their names.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct bad_day_of_month
    {
        private long _data;
    }
    /// <summary>
    /// Same 24-byte layout as bad_day_of_month.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct bad_day_of_year
    {
        private long _data;
    }
    /// <summary>
    /// Same 24-byte layout as bad_day_of_month.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct bad_month
    {
        private long _data;
    }
    /// <summary>
    /// Same 24-byte layout as bad_day_of_month.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct bad_weekday
    {
        private long _data;
    }
    /// <summary>
    /// Same 24-byte layout as bad_day_of_month.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 24)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct bad_year
    {
        private long _data;
    }
}

namespace boost.system
{
    /// <summary>
    /// 8 bytes, exactly one long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct error_category
    {
        private long _data;
    }
    /// <summary>
    /// 72 bytes with UnsafeValueType, matching boost.lock_error in size and flags.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 72)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    internal struct system_error
    {
        private long _data;
    }
}

namespace msclr
{
    /// <summary>
    /// 8 bytes, exactly one long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 8)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct ClrBridge
    {
        private long _data;
    }
}

namespace pdftron
{
    /// <summary>
    /// 16 bytes; the next struct has the same layout under a different name.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFNetAPIDataOfflineProcCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as PDFNetAPIDataOfflineProcCallbackData.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFNetConnectionErrorProcCallbackData
    {
        private long _data;
    }
}
namespace pdftron.FDF
{
    /// <summary>
    /// The only struct in this file declared public, so other assemblies can name it and hold
    /// values of it. Its 160 bytes still stay opaque because the single field is private.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 160)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    public struct Wrap
    {
        private long _data;
    }
}
namespace pdftron.Filters
{
    /// <summary>
    /// 96 bytes, 88 past the long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 96)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StreamContainer
    {
        private long _data;
    }
}
namespace pdftron.Layout
{
    /// <summary>
    /// 16 bytes, 8-byte aligned.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapNodeIterator
    {
        private long _data;
    }
}

namespace pdftron.PDF
{
    /// <summary>
    /// Internal, so callers outside the assembly cannot supply it. A target takes the message first
    /// and the title second; swapping the arguments at a call site still compiles, because both are
    /// strings.
    /// </summary>
    internal unsafe delegate void AlertDialogDel(string message, string title);
    /// <summary>
    /// 16 bytes, 8-byte aligned.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct CLISignatureHandler
    {
        private long _data;
    }
    /// <summary>
    /// 80 bytes, 72 past the long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 80)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct CallbackData
    {
        private long _data;
    }
    /// <summary>
    /// 16 bytes, 8-byte aligned.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct CurrPageCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Members take implicit values 0, 1 and 2. An unassigned field or
    /// default(DocumentConversionResult) therefore reads as e_document_conversion_success, and
    /// reordering members would change what a stored number means.
    /// </summary>
    public enum DocumentConversionResult
    {
        e_document_conversion_success,
        e_document_conversion_incomplete,
        e_document_conversion_failure
    }
    /// <summary>
    /// Implicit values run from e_page = 0 to e_opened = 6, so default(DownloadedType) is e_page.
    /// PDFViewDownloadDelegate receives one of these as its first argument.
    /// </summary>
    public enum DownloadedType
    {
        e_page,
        e_thumb,
        e_named_dests,
        e_outline,
        e_finished,
        e_failed,
        e_opened
    }
    /// <summary>
    /// The four single modes are distinct powers of two (1, 2, 4, 8), so modes combine with bitwise
    /// OR and are tested with AND. The enum has no [Flags] attribute, so ToString on a combination
    /// such as 3 prints "3" and Enum.IsDefined returns false for it.
    /// </summary>
    public enum GeometryCollectionSnappingMode
    {
        /// <summary>
        /// 14 is 2 | 4 | 8: midpoint, intersection and endpoint together, without e_point_on_line.
        /// For example, (14 &amp; e_line_midpoint) is 2, which is nonzero, while (14 &amp;
        /// e_point_on_line) is 0.
        /// </summary>
        e_default_snap_mode = 14,
        e_point_on_line = 1,
        e_line_midpoint = 2,
        e_line_intersection = 4,
        e_path_endpoint = 8
    }
    /// <summary>
    /// Implicit values 0 to 3 in listed order, so the default is e_pdf_net_internal_tools_debugger.
    /// </summary>
    public enum PDFNetInternalToolsLogBackend
    {
        e_pdf_net_internal_tools_debugger,
        e_pdf_net_internal_tools_disk,
        e_pdf_net_internal_tools_callback,
        e_pdf_net_internal_tools_console
    }
    /// <summary>
    /// Values rise with severity from trace = 0 to fatal = 5, with disabled = 6 above them all. Any
    /// threshold comparison between levels depends on this numeric order, and
    /// default(PDFNetInternalToolsLogLevel) is trace.
    /// </summary>
    public enum PDFNetInternalToolsLogLevel
    {
        e_pdf_net_internal_tools_trace,
        e_pdf_net_internal_tools_debug,
        e_pdf_net_internal_tools_info,
        e_pdf_net_internal_tools_warning,
        e_pdf_net_internal_tools_error,
        e_pdf_net_internal_tools_fatal,
        e_pdf_net_internal_tools_disabled
    }

    /// <summary>
    /// MarshalAs U1 makes the returned bool cross to native code as a single byte (zero false,
    /// nonzero true) rather than the default four-byte BOOL. Changing it would mismatch the width
    /// the other side reads.
    /// </summary>
    [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    public unsafe delegate bool PDFViewAnnotationEditPermissionDelegate(Annot annot, object obj);

    /// <summary>
    /// The first of six 16-byte callback-data structs; each has a single long and 8 untyped bytes.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFViewCtrlAnnotationEditPermissionCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as PDFViewCtrlAnnotationEditPermissionCallbackData.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFViewCtrlDownloadCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as PDFViewCtrlAnnotationEditPermissionCallbackData.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFViewCtrlErrorCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as PDFViewCtrlAnnotationEditPermissionCallbackData.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFViewCtrlFindTextCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as PDFViewCtrlAnnotationEditPermissionCallbackData.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFViewCtrlGetThumbAsyncCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as PDFViewCtrlAnnotationEditPermissionCallbackData.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct PDFViewCtrlRenderWorkerCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// Receives two ints and then an arbitrary object. The object parameter lets a caller pass its
    /// own context through untouched.
    /// </summary>
    public unsafe delegate void PDFViewCurrentPageDelegate(int current_page, int num_pages, object obj);
    /// <summary>
    /// The first argument uses DownloadedType, so the number 0 arriving here means e_page. Two page
    /// and object ints, a string and a context object follow.
    /// </summary>
    public unsafe delegate void PDFViewDownloadDelegate(DownloadedType type, int page_num, int obj_num, string msg, object obj);
    /// <summary>
    /// Carries a message string plus the same pass-through object slot as the other PDFView
    /// delegates.
    /// </summary>
    public unsafe delegate void PDFViewErrorDelegate(string message, object obj);
    /// <summary>
    /// was_thumb_found is marshaled as a one-byte bool, like the return of
    /// PDFViewAnnotationEditPermissionDelegate. The bitmap parameter is System.Drawing.Bitmap, not
    /// the opaque Gdiplus.Bitmap struct.
    /// </summary>
    public unsafe delegate void PDFViewThumbAsyncDelegate(int page_num, [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool was_thumb_found, System.Drawing.Bitmap thumb_buf, int thumb_width, int thumb_height, object custom_data);
    /// <summary>
    /// Same three-step shape and values (0, 1, 2) as DocumentConversionResult but a separate enum.
    /// Converting between the two needs an explicit cast, and default(TemplateDocumentResult) is
    /// e_template_document_success.
    /// </summary>
    public enum TemplateDocumentResult
    {
        e_template_document_success,
        e_template_document_incomplete,
        e_template_document_failure
    }
    /// <summary>
    /// 72 bytes, the same size as the boost error structs but without UnsafeValueType.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 72)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WpfCallbackData
    {
        private long _data;
    }
    /// <summary>
    /// 160 bytes, matching pdftron.FDF.Wrap in size, but this struct is internal.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 160)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapCharIterator
    {
        private long _data;
    }
    /// <summary>
    /// 208 bytes, the largest struct in this namespace.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 208)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapDigitalSignatureFieldIterator
    {
        private long _data;
    }
    /// <summary>
    /// 192 bytes, 184 past the long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 192)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapFieldIterator
    {
        private long _data;
    }
    /// <summary>
    /// 32 bytes; WrapGSChangesIterator below has the same layout.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 32)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapFontCharCodeIterator
    {
        private long _data;
    }
    /// <summary>
    /// Same 32-byte layout as WrapFontCharCodeIterator.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 32)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapGSChangesIterator
    {
        private long _data;
    }
    /// <summary>
    /// 16 bytes, 8-byte aligned.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapPageIterator
    {
        private long _data;
    }
}

namespace pdftron.PDF.OCG
{
    /// <summary>
    /// mp_imp is a raw pointer to nortezo.SDF.Obj that the garbage collector neither tracks nor
    /// frees. mp_keep_alive is an ordinary reference, so the object it holds stays reachable for as
    /// long as this instance is. Without a constructor, a new instance starts with both fields
    /// null.
    /// </summary>
    public class Config
    {
        internal unsafe global::nortezo.SDF.Obj* mp_imp;
        internal object mp_keep_alive;
    }

    /// <summary>
    /// Same two fields and behaviour as Config: an untracked pointer and a reference that keeps its
    /// target reachable.
    /// </summary>
    public class Group
    {
        internal unsafe global::nortezo.SDF.Obj* mp_imp;
        internal object mp_keep_alive;
    }

    /// <summary>
    /// Same pointer and reference pair as Config and Group, plus a nested enum.
    /// </summary>
    public class OCMD
    {
        internal unsafe global::nortezo.SDF.Obj* mp_imp;
        internal object mp_keep_alive;
        /// <summary>
        /// Implicit values run from e_AllOn = 0 to e_AllOff = 3, so an unset value reads as
        /// e_AllOn.
        /// </summary>
        public enum VisibilityPolicyType
        {
            e_AllOn,
            e_AnyOn,
            e_AnyOff,
            e_AllOff
        }
    }
}
namespace pdftron.SDF
{
    /// <summary>
    /// Builds a SecurityHandler from a name string and two ints. The two ints have the same type,
    /// so passing them in the wrong order still compiles.
    /// </summary>
    public unsafe delegate SecurityHandler CreateDelegate(string name, int key_len, int enc_code);
    /// <summary>
    /// 104 bytes flagged UnsafeValueType.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 104)]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct SecHdlrBridge
    {
        private long _data;
    }
    /// <summary>
    /// 496 bytes, the largest struct in the file, with 488 bytes after its single long.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 496)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    internal struct StdSecHdlrBridge
    {
        private long _data;
    }
    /// <summary>
    /// 16 bytes, 8-byte aligned.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapDictIterator
    {
        private long _data;
    }
    /// <summary>
    /// 176 bytes; WrapNumberTreeIterator below has the same layout.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 176)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapNameTreeIterator
    {
        private long _data;
    }
    /// <summary>
    /// Same 176-byte layout as WrapNameTreeIterator.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 176)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct WrapNumberTreeIterator
    {
        private long _data;
    }
}
namespace std
{
    /// <summary>
    /// The first of five 16-byte records, A through E, that differ only by name.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StdRecord16A
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as StdRecord16A.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StdRecord16B
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as StdRecord16A.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StdRecord16C
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as StdRecord16A.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StdRecord16D
    {
        private long _data;
    }
    /// <summary>
    /// Same 16-byte layout as StdRecord16A.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 16)]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StdRecord16E
    {
        private long _data;
    }
    /// <summary>
    /// 32 bytes flagged UnsafeValueType, unlike the five 16-byte records before it.
    /// </summary>
    [global::System.Runtime.InteropServices.StructLayout(global::System.Runtime.InteropServices.LayoutKind.Sequential, Size = 32)]
    [global::System.Runtime.CompilerServices.UnsafeValueType]
    [global::System.Runtime.CompilerServices.NativeCppClass]
    internal struct StdRecord32
    {
        private long _data;
    }
}
