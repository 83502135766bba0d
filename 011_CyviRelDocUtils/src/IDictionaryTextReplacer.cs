using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// Finds the key in a placeholder and gives its replacement.
	/// </summary>
	[ComVisible(true)]
	public interface IDictionaryTextReplacer
	{
		string GetKeyFromPlaceholder(string placeholder, string placeholderCaptureExpression);

		string GetReplacement(string key, string placeholder);
	}
}
