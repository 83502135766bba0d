/*
 * Holds an ordered list of CapturedMatch wrappers built from regex matches. It supports indexed
 * insert, remove and replace, plus enumeration for COM callers, and can pass itself with two group
 * names to a DictionaryTextReplacer.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace CyviRel.DocUtils
{
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid( "6F3E35C2-3AA2-4a27-8F94-C882F15EED43" )]
	public class CapturedMatches : ICapturedMatches, IEnumerable
	{
		readonly List<ICapturedMatch> Matches = new List<ICapturedMatch>();

		internal CapturedMatches(IEnumerable<Match> matches)
		{
			Matches.AddRange(matches.Select((m) => new CapturedMatch(m)).Cast<ICapturedMatch>());
		}

		#region ICapturedMatches implementation

		System.Collections.IEnumerator IEnumerable.GetEnumerator()
		{
			return Matches.GetEnumerator();
		}

		/// <summary>
		/// This inserts rather than appends: Add(0, m) on [a, b] gives [m, a, b]. The index must be
		/// between 0 and Count, or List throws ArgumentOutOfRangeException.
		/// </summary>
		public void Add(int index, ICapturedMatch match)
		{
			Matches.Insert(index, match);
		}

		public int Count
		{
			get
			{
				return Matches.Count;
			}
		}

		public void Remove(int index)
		{
			Matches.RemoveAt(index);
		}

		public ICapturedMatch this[int index]
		{
			get
			{
				return Matches[index];
			}
			set
			{
				Matches[index] = value;
			}
		}

		/// <summary>
		/// Both GetEnumerator implementations return the same list enumerator, so changing the list
		/// while enumerating makes the enumerator throw.
		/// </summary>
		IEnumerator ICapturedMatches.GetEnumerator()
		{
			return Matches.GetEnumerator();
		}

		#endregion

		public IDictionaryTextReplacer GetAsDictionaryTextReplacer(string findGroup, string replacementGroup)
		{
			return new DictionaryTextReplacer(this, findGroup, replacementGroup);
		}
	}
}
