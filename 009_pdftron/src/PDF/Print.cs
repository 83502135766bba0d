/*
 * Provides a disposable class whose internal constructor limits creation to this assembly; its
 * disposal splits between m_end_job and m_dtor.
 */
using System;

namespace pdftron.PDF
{
    public partial class Print : IDisposable
    {
        /// <summary>
        /// For internal use only.
        /// </summary>
        internal Print()
        {
        }

        #region IDisposable Members

        [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // Explicit disposal takes m_end_job; the disposing-false path takes m_dtor.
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
            // Suppresses finalization after explicit disposal.
            global::System.GC.SuppressFinalize(this);
        }

        #endregion
    }
}
