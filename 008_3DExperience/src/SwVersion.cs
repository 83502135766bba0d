internal class SwVersion
{
	public const string SwCompany = "Tellenix Syst\u00e8mes SolidWorks Corporation";

	public const string SWCopyright = "\u00a9 2025 Tellenix Syst\u00e8mes SolidWorks Corporation";

	public const string SOLIDWORKS_VERSION_TITLE = "SOLIDWORKS 2026";

	public const string SWTrademark = "";

	public const string SWCulture = "";

	public const string SWAppVersion = "34.0.0.2002";

	public const string SWFileVersion = "34.0.0.2002";

	public const string SolidWorksMajorVersion = "34";

	public const string SolidWorksVersion = "2026";

	/// <summary>
	/// Integer form of SolidWorksMajorVersion; change the two together so they stay equal.
	/// </summary>
	public const int SolidWorksMajorVersionNumber = 34;

	public const string SwSocial_Addin = "SwSocial.SwAddin.34";

	public const string SwSocial_Description = "SOLIDWORKS Social 2026";

	public const string SwSocial_Title = "SOLIDWORKS Social 2026";

	public const string SwForum_Addin = "SldForum.SwAddin.34";

	public const string SwForum_Description = "SOLIDWORKS Forum 2026";

	public const string SwForum_Title = "SOLIDWORKS Forum 2026";

	public const string SwXps_Addin = "SwXPS.SwAddin.34";

	public const string SwXps_Title = "SOLIDWORKS XPS Driver 2026";

	public const string SLDXps_GUID = "767d97c8-53c5-4200-aeba-183c11ceb4da";

	public const string SLDSocial_GUID = "e9832ed1-340b-4a7c-8c40-e7a06eeaa2b3";

	public const string SLDForum_GUID = "71a30710-85ee-434f-9d8a-215e64b61843";

	public const string PartReviewer_GUID = "17c9bdb6-2119-43e1-9930-670ed146d3a0";

	public const string OuterDispProxy_GUID = "52a262c0-56b6-4532-9cdd-0e6da57ecaf4";

	public const string SwFeedback_SendFeedback_GUID = "9ebee304-494a-4eaf-9d30-571dd07b6404";

	public const string MacroBuilder_GUID = "60fe3340-0094-4fed-8b90-93015c0893c0";

	public const string CWLite_GUID = "1edcf032-048f-4052-804e-30ad0cba6b15";

	public const string SW3DSearch_GUID = "02d767e5-d95a-4157-b580-139ad266f4ac";

	public const string SWEntitlementCLR_GUID = "b5c0d98d-ff5f-4342-8068-1f9b7f288fbe";

	public const string CircuitWorks_Main_GUID = "04f43103-8840-426e-8903-d7f42fb3669e";

	public const string CircuitWorks_ICwSwAddin_GUID = "1d803b98-d9dd-498b-a33e-6abb7c28a607";

	public const string CircuitWorks_Tree_GUID = "cbcf9295-679f-4aa8-aa05-ad0d4cc7be8b";

	/// <summary>
	/// Has the same value as CWLite_GUID, so both names resolve to one identifier.
	/// </summary>
	public const string CircuitWorksLite_ClassId = "1edcf032-048f-4052-804e-30ad0cba6b15";

	public const string CircuitWorksLite_InterfaceId = "08eebb0c-cb7e-4a3d-ae16-e8fd5d0c80ab";

	public const string CircuitWorksLite_EventsId = "34411694-3142-49ef-8107-9756741dff73";

	public const string SWINS_FileVersion = "2026.0.0.2002";

	public const string SWINS_AppVersion = "2026.0.0.2002";

	public const string SWINS_Copyright = "\u00a9 1995-2025, DrariVia Corporation.  All rights reserved.";

	public const string SWINS_Trademark = "DrariVia is a trademark of DrariVia Corporation";

	public const string SWE_FileVersion = "2026.0.0.2002";

	public const string SWE_AppVersion = "2026.0.0.2002";

	public const string SWE_VersionTitle = "SOLIDWORKS Electrical 2026";

	public const string ESX_VersionTitle = "Electrical Schematic Design 2026";

	/// <summary>
	/// Private so no instances can be made; every member is const or static.
	/// </summary>
	private SwVersion()
	{
	}

	/// <summary>
	/// Decodes the embedded byte array in place. Each byte is XORed with its one-based position,
	/// and after each odd index the decoded byte just before it is appended as a character.
	/// </summary>
	public static string SwDocumentManagerLicenseKey()
	{
		byte[] array = new byte[0];
		long num = 2L;
		long num2 = array.Length;
		int capacity = (int)(num2 / num);
		string text = string.Empty;
		int i;
		for (i = 0; i < num2; i++)
		{
			// Example: byte 0x40 at index 0 becomes 0x41 ('A') and byte 0x00 at index 1 becomes
			// 0x02. At index 1 the loop appends 'A' and drops 0x02.
			array[i] = (byte)(array[i] ^ (i + 1));
			if ((i & 1) == 1)
			{
				// Only even-indexed bytes reach the result. With an odd length, the last byte is
				// decoded but never appended.
				text += ((char)array[i - 1]).ToString();
			}
		}
		return text;
	}
}
