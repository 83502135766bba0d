/*
 * Holds fixed version and product details as compile-time constants, so nothing here is computed
 * at run time.
 */
namespace CyviRel.ComplianceKit.Common
{
    public class VersionInfo
    {
		public const int MAJOR_VERSION = 26;
		public const int MINOR_VERSION = 6;
		public const int BUILD_NUMBER = 1270;
		public const int PATCH_NUMBER = 2;

		/// <summary>
		/// Repeats the four numbers above, joined by dots in major, minor, build and patch order;
		/// changing any number means editing this literal and the underscore form too.
		/// </summary>
		public const string VERSION_STRING = "26.6.1270.2";
		
		public const string VERSION_STRING_WITH_UNDERSCORES = "26_6_1270_2";
		
		public const int BUILD_YEAR = 2026;
		public const int BUILD_MONTH = 7;
		public const int BUILD_DAY = 1;

		public const string COMMENTS = "";
		public const string COMPANY_NAME = "M-Files Corporation";
		public const string LEGAL_COPYRIGHT = "Copyright M-Files Corporation";
		public const string LEGAL_TRADEMARKS = "M-Files is a registered trademark of M-Files Corporation.";
		public const string PRIVATE_BUILD = "";
		public const string PRODUCT_NAME = "M-Files Compliance Kit";
		public const string SPECIAL_BUILD = "";
	}
}
