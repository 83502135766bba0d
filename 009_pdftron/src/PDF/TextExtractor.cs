using System;

namespace pdftron.PDF
{
    /// <summary>
    /// TextExtractor performs different unicode text extraction conversions useful for 
    /// advanced text processing. The output of this class is also equivalent to 13.8.2 TEXT
    /// OUTPUTOPERATORS.
    /// </summary>
    public partial class TextExtractor : IDisposable
    {
        #region TextExtractor_modified

        #region ProcessingFlags

        /// <summary>
        /// Values are distinct bits, so flags are combined with bitwise OR. e_none sets no bits and
        /// is what Begin(page) passes.
        /// </summary>
        public enum ProcessingFlags
        {
            /// <summary>
            /// Zero means no processing options at all. Test other flags with a bitwise AND, never
            /// by comparing against this value.
            /// </summary>
            e_none = 0, 
            /// <summary>
            /// Disables expansion of ligatures.
            /// </summary>
            e_no_ligature_exp = 1, 

            /// <summary>
            /// Disables the heuristic duplicate removal step (default is enabled).
            /// </summary>
            e_no_dup_remove = 2, 

            /// <summary>
            /// Enables advanced punctuation heuristics that prevent extraction from splitting words with apostrophes or quotation marks.
            /// </summary>
            e_punct_break = 4, 

            /// <summary>
            /// Removes hidden text created for the purpose of OCR overlay. Hidden text still preserves
            /// the visual appearance of the document, while being invisible to copy and paste. It is
            /// enabled by default in the extract text methods (GetAsXML(), etc) but disabled in the more
            /// advanced extraction methods (GetParagraphs()).
            /// </summary>
            e_remove_hidden_text = 8, 

            /// <summary>
            /// Bits run 1, 2, 4, 8, 16 and then jump to 128, so 32 and 64 have no named member in
            /// this enum.
            /// </summary>
            e_no_invisible_text = 16,

            /// <summary>
            /// Bit 128. Combine it with the others by OR; do not renumber.
            /// </summary>
            e_no_watermarks = 128,
            
            /// <summary>
            /// Bit 256, the highest flag listed here.
            /// </summary>
            e_extract_using_zorder = 256
        }

        #endregion  ProcessingFlags

        #region CharRange

        /// <summary>
        /// A value type, so assigning a CharRange copies both fields.
        /// </summary>
        public struct CharRange
        {
            /// <summary>
            /// Start position of the range. No bounds are enforced by this struct.
            /// </summary>
            public int index;

            /// <summary>
            /// Number of characters covered, starting at index.
            /// </summary>
            public int length;

            /// <summary>
            /// Both values are stored as given, so negative or oversized numbers are not rejected
            /// here.
            /// </summary>
            public CharRange(int in_index, int in_length)
            {
                index = in_index;
                length = in_length;
            }
        }

        #endregion 

        #region Style

        /// <summary>
        /// The Style object represents information about sets of characters contained in
        /// text blocks, such as color and style information, as well the actual text
        /// (8.14 TEXT STATE). This object is used to ease the process of exporting to XML.
        /// Note that the XML which includes this information is not a standard XML format.
        /// </summary>
        public partial class Style : IDisposable
        {
            #region pdftron_members

            /// <summary>
            /// A raw native pointer. The equality operators below read through it, so it must point
            /// at a live object whenever they are used.
            /// </summary>
            unsafe internal nortezo.PDF.TextExtractor.Style* mp_imp;
            /// <summary>
            /// Passed on to objects created from this Style, such as the font in GetFont, so they
            /// share the same keep-alive reference.
            /// </summary>
            internal object mp_keep_alive;

            #endregion

            #region  Style_modified

            /// <summary>
            /// Returns null rather than a wrapper when the native call yields a null pointer.
            /// </summary>
            unsafe public pdftron.SDF.Obj GetFont()
            {
                nortezo.SDF.Obj* _rval = NativeMethods.StyleGetFont(mp_imp);
                pdftron.SDF.Obj __rval;
                // The new Obj receives this Style's mp_keep_alive, so it holds the same owner
                // reachable as the Style does.
                if (_rval != (null)) __rval = new pdftron.SDF.Obj(_rval, mp_keep_alive);
                else __rval = null;
                // Keeps this wrapper, and with it mp_imp, from being finalized while the native
                // call above is still using the pointer.
                GC.KeepAlive(this);
                // Keeps the shared owner reachable until the result has been built.
                GC.KeepAlive(mp_keep_alive);
                GC.KeepAlive(this);
                return __rval;
            }

            #endregion
            #region == !=

            /// <summary>
            /// The bool result is marshalled as a single byte.
            /// </summary>
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            unsafe public static bool operator ==(pdftron.PDF.TextExtractor.Style l, pdftron.PDF.TextExtractor.Style r)
            {
                // Two null references compare equal. These checks run before any pointer is read,
                // so a null operand never reaches the dereference below.
                if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
                // Only the right side is non-null, so the two are unequal.
                if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return false;
                // Only the left side is non-null, so the two are unequal.
                if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;

                // This compares the first 8 bytes stored at each native object, not the managed
                // references or the pointer values. Two distinct Style wrappers can therefore
                // compare equal.
                return (*(long*)(l.mp_imp) == *(long*)(r.mp_imp)) ? true : false;
            }

            /// <summary>
            /// The bool result is marshalled as a single byte, the same as for ==.
            /// </summary>
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            unsafe public static bool operator !=(pdftron.PDF.TextExtractor.Style l, pdftron.PDF.TextExtractor.Style r)
            {
                // Null handling mirrors operator ==, with each result inverted.
                if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
                if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return true;
                if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;

                // Exactly the negation of the 8-byte comparison in ==, so the two operators always
                // disagree.
                return ((*(long*)(l.mp_imp) == *(long*)(r.mp_imp)) == false) ? true : false;
            }
            #endregion

            #region IDisposable + Dispose

            /// <summary>
            /// Style's only release step, used by both explicit disposal and finalization.
            /// </summary>
            private void Destroy()
            {
                ReleaseNative();
            }

            /// <summary>
            /// Releases all resources used by this Style.
            /// </summary>
            /// <param name="disposing">If true, it is safe to release other objects.</param>
            [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
            protected virtual void Dispose(bool disposing)
            {
                // Both branches do the same native release, because Style holds no managed
                // resources of its own to free.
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
                    Destroy();
                }
            }

            /// <summary>
            /// Releases all resources used by this Style.
            /// </summary>
            public void Dispose()
            {
                // Runs the explicit path through the virtual method so that overrides take part.
                Dispose(true);
                // This is skipped if Dispose(true) throws, which leaves finalization as a second
                // chance to release.
                GC.SuppressFinalize(this);
            }

            #endregion
        }

        #endregion Style

        #region Word

        /// <summary>
        /// Word is a structure representing a sequence of non-whitespace characters.
        /// </summary>
        public partial class Word : IDisposable
        {        
            #region pdftron_members

            /// <summary>
            /// A raw native pointer to the word. It is valid only while its owner is reachable.
            /// </summary>
            unsafe internal nortezo.PDF.TextExtractor.Word* mp_imp;
            /// <summary>
            /// Holds the owner that the native word depends on, so the owner is not collected while
            /// this Word is in use.
            /// </summary>
            internal object mp_keep_alive;

            #endregion

            #region IDisposable + Dispose

            /// <summary>
            /// Word's only release step, reached from both paths of Dispose.
            /// </summary>
            private void Destroy()
            {
                ReleaseNative();
            }

            /// <summary>
            /// Releases all resources used by this Word.
            /// </summary>
            /// <param name="disposing">If true, it is safe to release other objects.</param>
            [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
            protected virtual void Dispose(bool disposing)
            {
                // The same native release runs whether the object is disposed explicitly or
                // finalized.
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
                    Destroy();
                }
            }

            /// <summary>
            /// Releases all resources used by this Word.
            /// </summary>
            public void Dispose()
            {
                // Explicit disposal goes through the virtual method.
                Dispose(true);
                // This is reached only after a successful release, and it prevents the finalizer
                // from releasing again.
                GC.SuppressFinalize(this);
            }

            #endregion
        }
        #endregion Word

        #region Line

        /// <summary>
        /// Line is a structure representing an array of Words.
        /// </summary>
        public partial class Line : IDisposable
        {
            #region pdftron_members

            /// <summary>
            /// A raw native pointer to the line. It is valid only while its owner is reachable.
            /// </summary>
            unsafe internal nortezo.PDF.TextExtractor.Line* mp_imp;
            /// <summary>
            /// Keeps the owning object reachable for as long as this Line is in use.
            /// </summary>
            internal object mp_keep_alive;

            #endregion

            #region IDisposable + Dispose

            /// <summary>
            /// Line's only release step, reached from both paths of Dispose.
            /// </summary>
            private void Destroy()
            {
                ReleaseNative();
            }

            /// <summary>
            /// Releases all resources used by this Line.
            /// </summary>
            /// <param name="disposing">If true, it is safe to release other objects.</param>
            [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
            protected virtual void Dispose(bool disposing)
            {
                // The same native release runs whether the object is disposed explicitly or
                // finalized.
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
                    Destroy();
                }
            }

            /// <summary>
            /// Releases all resources used by this Line.
            /// </summary>
            public void Dispose()
            {
                // Explicit disposal goes through the virtual method.
                Dispose(true);
                // This is skipped if the release throws, so the finalizer can still run it.
                GC.SuppressFinalize(this);
            }

            #endregion
        }

        #endregion
        #endregion

        #region pdftron_functions

        #region Begin

        /// <summary>
        /// Updates TextExtractor state based on the contents of the input page.
        /// </summary>
        /// <param name="page">The page object to process and examine.</param>
        public void Begin(pdftron.PDF.Page page)
        {
            // Passes null for the second argument and e_none, so no processing flags are applied.
            Begin(page, null, ProcessingFlags.e_none);
        }

        #endregion

        #region GetAsText
        /// <summary>
        /// Returns the text in the range (UTF8). Note that PDFNet5.0+ defaults to
        /// returning rendering the text with a single CRLF newlines.
        /// </summary>
        /// <returns>The result in the range as UTF8 string</returns>
        public string GetAsText()
        {
            // This is the parameterless form and always passes true to the full overload.
            return GetAsText(true);
        }

        #endregion

        #region GetAsXML

        /// <summary>
        /// Extracts text and its corresponding style information.
        /// </summary>
        /// <returns>The XML output.</returns>
        public string GetAsXML()
        {
            // e_none requests plain XML, with no word elements, bounding boxes or style
            // information.
            return GetAsXML(XMLOutputFlags.e_none);
        }

        #endregion

        #region XMLOutputFlags

        /// <summary>
        /// Bit values are combined with OR. For example, e_words_as_elements | e_output_bbox equals
        /// 3.
        /// </summary>
        public enum XMLOutputFlags
        {
            e_none = 0, 
            e_words_as_elements = 1, 
            e_output_bbox = 2,
            e_output_style_info = 4
        }

        #endregion

        #endregion

        #region pdftron_members

        /// <summary>
        /// Raw native pointer, released in Dispose.
        /// </summary>
        unsafe internal nortezo.PDF.TextExtractor* mp_imp;
        /// <summary>
        /// Owner reference that is handed to objects produced from this extractor.
        /// </summary>
        internal object mp_keep_alive;
        /// <summary>
        /// A second reference kept separately from mp_keep_alive. Both stay reachable for the
        /// extractor's lifetime.
        /// </summary>
        internal object mp_ctx_keep_alive;

        #endregion

        #region IDisposable + Dispose

        /// <summary>
        /// Releases all resources used by this TextExtractor.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            // The two paths differ. Explicit disposal goes through Destroy, while finalization
            // calls ReleaseNative directly, so any extra work in Destroy happens only on explicit
            // disposal.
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
        /// Releases all resources used by this TextExtractor.
        /// </summary>
        public void Dispose()
        {
            // This takes the Destroy path, not the bare ReleaseNative used by the finalizer.
            Dispose(true);
            // Reached only if Dispose(true) completes. If it throws, the finalizer path still runs
            // later.
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
