using System.Collections;
using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// COM interface of a list of captured matches.
	/// </summary>
	[ComVisible(true)]
	public interface ICapturedMatches
	{
		void Add(int index, ICapturedMatch match);

		int Count { get; }

		void Remove(int index);

		ICapturedMatch this[int index] { get; set; }

		IEnumerator GetEnumerator();

		IDictionaryTextReplacer GetAsDictionaryTextReplacer(string findGroup, string replacementGroup);
	}
}
