/*
 * Wraps a regex Match for COM callers and exposes its whole text and its named-group text.
 * CaptureTextOfGroup runs a second expression over one group's text and returns the results as a
 * CapturedMatches list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace CyviRel.DocUtils
{
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid( "76DC0A6D-6891-46e9-86E9-1EC9D19B9685" )]
	public class CapturedMatch : ICapturedMatch
	{
		Match Match { get; set; }

		internal CapturedMatch(Match match)
		{
			Match = match;
		}

		#region ICapturedMatch implementation

		public string Value
		{
			get
			{
				return Match.Value;
			}
		}

		public string GetValueOfGroup(string name)
		{
			return Match.Groups[name].Value;
		}

		/// <summary>
		/// A new Regex is built on every call. For example, a group "body" holding "a1 b2" with the
		/// expression "\d" yields two matches, "1" and "2".
		/// </summary>
		public ICapturedMatches CaptureTextOfGroup(string name, string captureExpression)
		{
			var text = Match.Groups[name].Value;
			var captureRe = new Regex(captureExpression);
			var capturedMatches = new List<Match>();
			foreach(var m in captureRe.Matches(text).Cast<Match>())
			{
				if (m.Success)
					capturedMatches.Add(m);
			}
			return new CapturedMatches(capturedMatches);
		}

		#endregion
	}
}
