using System;

namespace pdftron.PDF
{
    /// <summary>
    /// TextSearch is a stateful object that executes and controls text search operations.
    /// </summary>
    public partial class TextSearch : IDisposable
    {
        #region pdftron_members
        /// <summary>
        /// Keeps the search context reachable while this object is in use.
        /// </summary>
        internal object mp_ctx_keep_alive;
        /// <summary>
        /// Private here, unlike the internal pointers of the other text types, so only TextSearch
        /// itself can use the native object.
        /// </summary>
        unsafe private nortezo.PDF.TextSearch* mp_imp;

        #endregion

        #region IDisposable + Dispose

        /// <summary>
        /// Releases all resources used by this TextSearch.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            // Explicit disposal uses Destroy, while the finalizer calls ReleaseNative directly.
            // Work that must also happen on finalization belongs in ReleaseNative.
            if (disposing)
            {
                // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                // this section is executed when dispose is explicitly called in code
                // any managed object that has a reference to this object will be cleaned up

                Destroy();
            }
            else
            {
                // if we are being finalized, then only clean up unmanaged resources
                // this section is only executed whenever the finalizer is called
                // (the finalizer is typically called by the garbage collector)
                // cleaning up unmanaged resources only is done because managed objects may
                // no longer be valid at this point (ex. in the case of circular references)

                ReleaseNative();
            }
        }

        /// <summary>
        /// Releases all resources used by this TextSearch.
        /// </summary>
        public void Dispose()
        {
            // This takes the Destroy path.
            Dispose(true);
            // Reached only if Dispose(true) returns normally.
            GC.SuppressFinalize(this);
        }

        #endregion

        #region ResultCode

        /// <summary>
        /// ResultCode are results returned by calls to Run().
        /// </summary>
        public enum ResultCode
        {
            /// <summary>
            ///  reached end of document: no occurrence found
            /// </summary>
            e_done = 0, 

            /// <summary>
            /// reached end of page.
            /// </summary>
            e_page = 1, 

            /// <summary>
            /// found a match.
            /// </summary>
            e_found = 2
        }

        #endregion

        #region SearchMode

        /// <summary>
        /// SearchMode
        /// </summary>
        public enum SearchMode
        {
            /// <summary>
            /// The search modes are single bits and are combined with OR. For example,
            /// e_case_sensitive | e_whole_word equals 0x6.
            /// </summary>
            e_reg_expression = 0x1, 

            e_case_sensitive = 0x2, 

            e_whole_word = 0x4, 

            e_search_up = 0x8, 

            /// <summary>
            /// Bit 0x10 is separate from e_search_up at 0x8, so both can be set at once.
            /// </summary>
            e_page_stop = 0x10,

            e_highlight = 0x20, 

            e_ambient_string = 0x40, 

            e_raw_text_search = 0x80,

            /// <summary>
            /// Bit 0x100, the highest mode listed here.
            /// </summary>
            e_search_using_zorder = 0x100
        }

        #endregion
    }
}
