using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// COM interface of one captured regex match.
	/// </summary>
	[ComVisible(true)]
	public interface ICapturedMatch
	{
		string Value { get; }

		string GetValueOfGroup(string name);

		ICapturedMatches CaptureTextOfGroup(string name, string captureExpression);
	}
}
