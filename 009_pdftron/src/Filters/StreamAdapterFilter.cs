/*
 * Filter subclass that owns a native StreamContainer and frees it through Module1.myy before the
 * base Filter disposal runs.
 */
namespace pdftron.Filters;

public class StreamAdapterFilter: global::pdftron.Filters.Filter
{
    internal unsafe StreamContainer* m_native_container;

    private void Destroy()
    {
        ReleaseContainer();
    }

    private unsafe void ReleaseContainer()
    {
        // The pointer is nulled after release, so a repeated call finds null and does nothing.
        var container = m_native_container;
        if (container != null)
        {
            global::Module1.myy(container, 1u);
            m_native_container = null;
        }
        global::System.GC.KeepAlive(this);
    }

    [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected override void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
    {
        if (disposing)
        {
            // The finally block makes base.Dispose run even when releasing the container throws.
            try {
                Destroy();
            }
            finally {
                base.Dispose(true);
            }
        } else {
            try {
                ReleaseContainer();
            }
            finally {
                base.Dispose(false);
            }
        }
    }
}
