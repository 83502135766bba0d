/*
 * Declares an outer wrapper and three nested wrappers (Proxy, WebPageSettings, TOCSettings), each
 * holding its own native pointer in mp_imp. All four share one disposal scheme: explicit Dispose
 * calls m_end_job, the disposing-false path calls m_dtor, and Dispose() then suppresses
 * finalization. The nested classes are separate IDisposable objects with Dispose methods of their
 * own. The two enums list proxy kinds and an error-handling choice, with implicit values starting
 * at 0.
 */
using System;

namespace pdftron.PDF
{
    unsafe public partial class HTML2PDF : IDisposable
    {
        /// <summary>
        /// Native pointer for the outer object; each nested class keeps a separate pointer of its
        /// own.
        /// </summary>
        internal unsafe nortezo.PDF.HTML2PDF* mp_imp;

        [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // Explicit disposal goes to m_end_job; only the disposing-false path goes to m_dtor.
            if (disposing)
            {
                this.m_end_job();
            }
            else
            {
                this.m_dtor();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Keeps any finalizer from running once the object has been disposed explicitly.
            global::System.GC.SuppressFinalize(this);
        }

        unsafe public partial class Proxy : IDisposable 
        {
            internal unsafe nortezo.PDF.HTML2PDF.Proxy* mp_imp;

            [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
            protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
            {
                if (disposing)
                {
                    this.m_end_job();
                }
                else
                {
                    this.m_dtor();
                }
            }

            public void Dispose()
            {
                this.Dispose(true);
                global::System.GC.SuppressFinalize(this);
            }

            /// <summary>
            /// Values are implicit: e_default is 0, e_none 1, e_http 2 and e_socks5 3, so
            /// reordering the members changes their numbers.
            /// </summary>
            public enum Type
            {
                e_default,
                e_none,
                e_http,
                e_socks5,
            }
        }

        unsafe public partial class WebPageSettings : IDisposable
        {
            internal unsafe nortezo.PDF.HTML2PDF.WebPageSettings* mp_imp;

            [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
            protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
            {
                if (disposing)
                {
                    this.m_end_job();
                }
                else
                {
                    this.m_dtor();
                }
            }

            public void Dispose()
            {
                this.Dispose(true);
                global::System.GC.SuppressFinalize(this);
            }

            /// <summary>
            /// Implicit values: e_abort is 0, e_skip 1 and e_ignore 2.
            /// </summary>
            public enum ErrorHandling
            {
                e_abort,
                e_skip,
                e_ignore,
            }
        }

        unsafe public partial class TOCSettings : IDisposable
        {

            /// <summary>
            /// Native pointer for this settings object, separate from the outer object's mp_imp.
            /// </summary>
            internal unsafe nortezo.PDF.HTML2PDF.TOCSettings* mp_imp;

            [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
            protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
            {
                if (disposing)
                {
                    this.m_end_job();
                }
                else
                {
                    this.m_dtor();
                }
            }

            public void Dispose()
            {
                this.Dispose(true);
                global::System.GC.SuppressFinalize(this);
            }
        }
    }
}
