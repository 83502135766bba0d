namespace pdftron.Filters;

public partial class MappedFile: global::pdftron.Filters.Filter, global::System.IDisposable
{
    private bool disposed;

    public unsafe void Close()
    {
        // Once the native pointer is null, Close does nothing.
        if (mp_imp != null)
        {
            ((global::System.IDisposable)this).Dispose();
        }
    }

    private void Destroy()
    {
        quh();
    }

    [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected override void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
    {
        if (disposing)
        {
            // Native release runs first. The finally still passes the same flag to the base class
            // if it throws, so base cleanup always runs.
            try {
                Destroy();
            }
            finally {
                base.Dispose(true);
            }
        } else {
            try {
                quh();
            }
            finally {
                base.Dispose(false);
            }
        }
    }

    /// <summary>
    /// Specifies the file In/Out mode this file is opened in. Default is e_read_mode.
    /// </summary>
    public enum OpenMode: int
    {
        /// <summary>
        /// File is opened in read mode. 
        /// </summary>
        e_read_mode = 0,

        /// <summary>
        /// File is opened in write mode. 
        /// </summary>
        e_write_mode,

        /// <summary>
        /// File is opened in append mode. 
        /// </summary>
        e_append_mode
    }
}
