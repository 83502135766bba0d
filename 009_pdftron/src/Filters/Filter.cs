namespace pdftron.Filters;

public partial class Filter : global::System.IDisposable
{
    internal unsafe global::nortezo.Filters.Filter* mp_imp;

    internal bool m_owner;

    internal object m_obj_ref;

    /// <summary>
    /// This wrapper owns its native filter and is its own keep-alive reference.
    /// </summary>
    private protected unsafe Filter()
    {
        mp_imp = null;

        m_obj_ref = this;

        m_owner = true;
    }

    /// <summary>
    /// Wraps a filter owned elsewhere. Holding filter_owner keeps that owner reachable while this
    /// wrapper lives.
    /// </summary>
    internal unsafe Filter(global::nortezo.Filters.Filter* filter, object filter_owner)
    {
        mp_imp = filter;

        m_owner = false;

        m_obj_ref = filter_owner;
    }

    private void OnFinalize()
    {
        this.Dispose();
    }

    [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
    {
        if (disposing)
        {
            que();
        }
        else
        {
            // The non-disposing path goes through OnFinalize, which calls the public Dispose and
            // so reaches the disposing branch.
            OnFinalize();
        }
    }

    public void Dispose()
    {
        this.Dispose(true);
        global::System.GC.SuppressFinalize(this);
    }

    /// <summary>
    /// Specifies the relative position in the stream.
    /// </summary>
    public enum ReferencePos: int
    {
        /// <summary>
        /// points to the start, 0, of the stream 
        /// </summary>
        e_begin = 0,

        /// <summary>
        /// points to the end, EOF, of the stream 
        /// </summary>
        e_end = 2,

        /// <summary>
        /// points to the current position in the stream 
        /// </summary>
        e_cur = 1
    }
}
