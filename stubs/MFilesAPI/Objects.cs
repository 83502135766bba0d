// Stand-in for the vault API (MFilesAPI): object identities, versions and files, only the members CyviRel.DocUtils calls.
namespace MFilesAPI
{
	public class ObjID
	{
		public int Type { get; set; }
		public int ID { get; set; }

		public void SetIDs(int objType, int id)
		{
			Type = objType;
			ID = id;
		}
	}

	public class ObjIDClass : ObjID { }

	public class ObjVer
	{
		public int Type { get; set; }
		public int ID { get; set; }
		public int Version { get; set; }

		public void SetIDs(int objType, int id, int version)
		{
			Type = objType;
			ID = id;
			Version = version;
		}
	}

	public class ObjVerClass : ObjVer { }

	public class ObjectFile
	{
		public int ID { get; set; }
		public int Version { get; set; }
		public string Title { get; set; }
		/// <summary>Without the dot, e.g. "pdf".</summary>
		public string Extension { get; set; }

		/// <summary>Title and extension, with characters a file name cannot hold replaced.</summary>
		public string GetNameForFileSystem()
		{
			string name = string.IsNullOrEmpty(Extension) ? Title : Title + "." + Extension;
			foreach (char c in System.IO.Path.GetInvalidFileNameChars())
				name = name.Replace(c, '_');
			return name;
		}
	}

	public class ObjectFiles : OneBasedList<ObjectFile> { }

	public class ObjectVersion
	{
		public ObjVer ObjVer { get; set; }
		public string DisplayID { get; set; }
		public bool DisplayIDAvailable { get { return !string.IsNullOrEmpty(DisplayID); } }
		public ObjectFiles Files { get; set; } = new ObjectFiles();
	}
}
