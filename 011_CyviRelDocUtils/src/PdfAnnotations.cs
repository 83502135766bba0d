/*
 * Read-only COM-visible wrapper over a list of widget entries, giving COM clients a count, indexed
 * access and enumeration.
 */
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// COM-visible list of the widgets of a document, in page order.
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class PdfAnnotations : IEnumerable
	{
		readonly List<IPdfAnnotation> Annotations;

		/// <summary>
		/// Keeps the given list itself, not a copy, so later changes to that list show here.
		/// </summary>
		internal PdfAnnotations(List<IPdfAnnotation> annotations)
		{
			Annotations = annotations;
		}

		public int Count
		{
			get { return Annotations.Count; }
		}

		public IPdfAnnotation this[int index]
		{
			get { return Annotations[index]; }
		}

		public IEnumerator GetEnumerator()
		{
			return Annotations.GetEnumerator();
		}
	}
}
