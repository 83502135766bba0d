/*
 * Wraps a native matrix reached through mp_mtx. The internal constructor allocates a 48-byte block
 * and builds it from another native matrix with Module1.ocm, MatrixA reads and writes the first
 * double of that block, and both dispose paths end in quc.
 */
namespace pdftron.Common;

public partial class Matrix2D: global::System.IDisposable
{
    internal unsafe global::nortezo.Common.Matrix2D* mp_mtx;

    public unsafe double MatrixA
    {
        get
        {
            // Reads the first double of the native block; KeepAlive keeps the wrapper reachable
            // until the read finishes.
            var result = *(double*)mp_mtx;
            global::System.GC.KeepAlive(this);
            return result;
        }
        set
        {
            *(double*)mp_mtx = value;
            global::System.GC.KeepAlive(this);
        }
    }

    internal unsafe Matrix2D(global::nortezo.Common.Matrix2D* m)
    {
        mp_mtx = null;
        var allocated = (global::nortezo.Common.Matrix2D*)global::Module1.@new(48uL);

        bool constructed = false;
        global::nortezo.Common.Matrix2D* created;
        try
        {
            if (allocated != null)
            {
                created = global::Module1.ocm(allocated, m);
            }
            else
            {
                created = null;
            }

            constructed = true;
        }
        finally
        {
            // constructed is still false only if ocm threw, so the block goes back to
            // Module1.delete with the same 48-byte size and the exception propagates.
            if (!constructed)
            {
                global::Module1.delete(allocated, 48uL);
            }
        }
        mp_mtx = created;
        global::System.GC.KeepAlive(this);
    }

    private void Destroy() => quc();
    [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
    {
        if (disposing)
        {
            Destroy();
            return;
        }
        quc();
    }

    public void Dispose()
    {
        Dispose(disposing: true);
        global::System.GC.SuppressFinalize(this);
    }
}
