namespace pdftron.PDF
{
	/// <summary>
	/// The Sanitizer module consists of utility functions to remove security sensitive data from a
	/// PDF document.
	/// </summary>
	public sealed class Sanitizer
	{
	}
}
