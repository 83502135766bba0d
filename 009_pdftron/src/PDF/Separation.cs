using System;

namespace pdftron.PDF
{
    /// <summary>
    /// Separation is a data structure used to hold separation information about a single page.
    /// </summary>
    public class Separation : IDisposable
    {
        /// <summary>
        /// This is a shallow copy. m_data is an array reference, so both objects share the same
        /// bytes. A null argument throws NullReferenceException on the first read.
        /// </summary>
        public Separation(Separation copy)
        {
            m_data = copy.m_data;
            m_data_size = copy.m_data_size;
            m_separation_name = copy.m_separation_name;
            Cyan = copy.Cyan;
            Magenta = copy.Magenta;
            Yellow = copy.Yellow;
            Black = copy.Black;
        }

        /// <summary>
        /// Cyan, Magenta, Yellow and Black are left at their default of 0.
        /// </summary>
        public Separation()
        {
            m_data = null;
            m_separation_name = null;
            m_data_size = 0;
        }

        #region IDisposable + Dispose

        /// <summary>
        /// Releases all resources used by this Separation.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        protected virtual void Dispose(bool disposing)
        {
            // Every field is managed, so there is nothing to release on either path.
            if (disposing)
            {
                // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                // this section is executed when dispose is explicitly called in code
                // any managed object that has a reference to this object will be cleaned up
            }
        }

        /// <summary>
        /// Releases all resources used by this Separation.
        /// </summary>
        public void Dispose()
        {
            // Kept for the IDisposable pattern. Dispose(true) does no work here.
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        internal byte[] m_data;
        /// <summary>
        /// Stored apart from m_data.Length and never checked against it. The copy constructor
        /// copies both as they are.
        /// </summary>
        internal uint m_data_size;
        internal string m_separation_name;
        /// <summary>
        /// One byte per colour component, so each ranges from 0 to 255.
        /// </summary>
        internal byte Cyan, Magenta, Yellow, Black;
    }
}
