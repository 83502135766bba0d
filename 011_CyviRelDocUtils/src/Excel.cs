namespace CyviRel.DocUtils
{
	/// <summary>
	/// Excel documents; Initialize names it for the namespace under which the licence resources are embedded.
	/// </summary>
	public static class Excel
	{
	}
}
