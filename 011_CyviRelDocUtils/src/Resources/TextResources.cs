using System.Resources;

namespace CyviRel.ComplianceKit.Resources
{
	/// <summary>
	/// Texts of TextResources.resx.
	/// </summary>
	internal static class TextResources
	{
		static readonly ResourceManager ResourceManager =
			new ResourceManager("CyviRel.ComplianceKit.Resources.TextResources", typeof(TextResources).Assembly);

		/// <summary>
		/// "Unsupported file type {0}.", {0} being the extension.
		/// </summary>
		internal static string UnsupportedFileType
		{
			get { return ResourceManager.GetString("UnsupportedFileType"); }
		}
	}
}
