using System;

namespace pdftron.PDF
{
	/// <summary>
	/// Class for converting static annotations such as widgets, links and notes into PDF contents.
	/// </summary>
	unsafe public partial class Flattener :  IDisposable
	{
		/// <summary> 
		///  This enum lists possible working mode that Flattener supports. 
		///  NOTE: In simple mode, flattening speed will be a little slower, but the quality will be higher.
		/// </summary>
		public enum FlattenMode
		{
			/// <summary>
			/// Explicit values 0 and 1 are fixed, so they stay stable if members are reordered.
			/// </summary>
			e_simple = 0,
			e_fast = 1,
			
		} // end of enum FlattenMode

		/// <summary> 
		/// This enum lists possible threshold quality levels used by Flattener.
		/// NOTE 1: higher quality will require larger output  file size.
		/// NOTE 2: For documents with transparency you can use one of lossy thresholds (e_strict, e_default, e_keep_most). 
		/// NOTE 3: If you really need vector output use lossless threshold (e_keep_all) which will not
		/// flatten transparency and return original image.
		/// NOTE 4: As a side rule: keep_all > keep_most > default > strict > very_strict
		/// </summary>
		public enum Threshold
		{
			/// <summary>
			/// The numeric order runs from 0, the strictest, to 4, keep all, matching the ranking
			/// in note 4.
			/// </summary>
			e_very_strict = 0,
			e_strict = 1,
			e_default = 2,
			e_keep_most = 3,
			e_keep_all = 4,

		} // end of enum Threshold

        /// <summary>
        /// Native flattener object, freed through m_end_job or m_dtor.
        /// </summary>
        internal unsafe nortezo.PDF.Flattener* mp_imp;

        [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // An explicit Dispose runs m_end_job; the non-disposing path runs m_dtor.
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
