using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// Maps each captured match's find-group value to its replacement-group value.
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	public class DictionaryTextReplacer : IDictionaryTextReplacer
	{
		readonly Dictionary<string, string> Replacements = new Dictionary<string, string>();

		public DictionaryTextReplacer(CapturedMatches matches, string findGroup, string replacementGroup)
		{
			// A key found more than once keeps its first replacement.
			foreach (ICapturedMatch match in matches)
			{
				var key = match.GetValueOfGroup(findGroup);
				if (!Replacements.ContainsKey(key))
					Replacements.Add(key, match.GetValueOfGroup(replacementGroup));
			}
		}

		/// <summary>
		/// The key is the last group of the expression that matched, or the whole match when the
		/// expression has no groups; keys that the dictionary does not hold give null.
		/// </summary>
		public string GetKeyFromPlaceholder(string placeholder, string placeholderCaptureExpression)
		{
			var match = Regex.Match(placeholder, placeholderCaptureExpression);
			if (!match.Success)
				return null;

			var group = match.Groups.Cast<Group>().Skip(1).LastOrDefault(g => g.Success) ?? match;
			return Replacements.ContainsKey(group.Value) ? group.Value : null;
		}

		public string GetReplacement(string key, string placeholder)
		{
			string replacement;
			return Replacements.TryGetValue(key, out replacement) ? replacement : placeholder;
		}
	}
}
