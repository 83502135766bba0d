using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// COM interface of a form-field widget on a page.
	/// </summary>
	[ComVisible(true)]
	public interface IPdfAnnotation
	{
		/// <summary>
		/// 1-based page number.
		/// </summary>
		int Page { get; }

		/// <summary>
		/// Name of the form field.
		/// </summary>
		string Name { get; }
	}
}
