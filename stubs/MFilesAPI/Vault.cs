// Stand-in for the vault API (MFilesAPI) and its server: an in-memory vault of objects, versions, properties and files.
// Only the members CyviRel.DocUtils calls, and AddObject / PropertyDefOperations.Add to fill it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

namespace MFilesAPI
{
	/// <summary>
	/// Everything lives in memory, and AddObject makes each object and each of its files at version
	/// 1, so this stub has no check-out, no new versions and no server round trips. The
	/// updateFromServer and allowCheckedOut arguments below are ignored.
	/// </summary>
	public class Vault
	{
		internal readonly List<ObjectVersion> Versions = new List<ObjectVersion>();
		internal readonly List<PropertyValues> Properties = new List<PropertyValues>();
		internal readonly Dictionary<string, byte[]> FileContents = new Dictionary<string, byte[]>();
		int _lastObjectId, _lastFileId;

		public Vault()
		{
			PropertyDefOperations = new VaultPropertyDefOperations();
			ObjectOperations = new VaultObjectOperations(this);
			ObjectPropertyOperations = new VaultObjectPropertyOperations(this);
			ObjectFileOperations = new VaultObjectFileOperations(this);
		}

		public VaultPropertyDefOperations PropertyDefOperations { get; private set; }
		public VaultObjectOperations ObjectOperations { get; private set; }
		public VaultObjectPropertyOperations ObjectPropertyOperations { get; private set; }
		public VaultObjectFileOperations ObjectFileOperations { get; private set; }

		/// <summary>
		/// Stores a new object (version 1) of the given type with the given properties and files
		/// (read from disk now), and returns its version.
		/// </summary>
		public ObjectVersion AddObject(int objectType, PropertyValues properties, params string[] filePaths)
		{
			var objVer = new ObjVerClass();
			objVer.SetIDs(objectType, ++_lastObjectId, 1);
			var version = new ObjectVersion { ObjVer = objVer, DisplayID = objVer.ID.ToString() };
			foreach (string path in filePaths)
			{
				var file = new ObjectFile
				{
					ID = ++_lastFileId,
					Version = 1,
					Title = Path.GetFileNameWithoutExtension(path),
					Extension = Path.GetExtension(path).TrimStart('.')
				};
				FileContents[file.ID + "/" + file.Version] = File.ReadAllBytes(path);
				version.Files.Add(file);
			}
			Versions.Add(version);
			Properties.Add(properties ?? new PropertyValues());
			return version;
		}

		internal int IndexOf(int type, int id, int version)
		{
			var matches = Enumerable.Range(0, Versions.Count)
				.Where(i => Versions[i].ObjVer.Type == type && Versions[i].ObjVer.ID == id
					&& (version == -1 || Versions[i].ObjVer.Version == version)).ToList();
			if (matches.Count == 0)
				throw new COMException(string.Format("Not found: object {0}-{1}, version {2}.", type, id, version));
			return matches.OrderBy(i => Versions[i].ObjVer.Version).Last();
		}
	}

	public class VaultPropertyDefOperations
	{
		readonly PropertyDefs _defs = new PropertyDefs();

		/// <summary>Adds a property definition to the in-memory vault.</summary>
		public void Add(PropertyDef def) { _defs.Add(def); }

		public PropertyDefs GetPropertyDefs() { return _defs; }

		public PropertyDef GetPropertyDef(int propertyDef)
		{
			var def = _defs.FirstOrDefault(d => d.ID == propertyDef);
			if (def == null)
				throw new COMException("Not found: property definition " + propertyDef + ".");
			return def;
		}
	}

	public class VaultObjectOperations
	{
		readonly Vault _vault;
		internal VaultObjectOperations(Vault vault) { _vault = vault; }

		public ObjectVersion GetObjectInfo(ObjVer objVer, bool latestVersion, bool updateFromServer)
		{
			return _vault.Versions[_vault.IndexOf(objVer.Type, objVer.ID, latestVersion ? -1 : objVer.Version)];
		}

		public ObjVer GetLatestObjVer(ObjID objID, bool allowCheckedOut, bool updateFromServer)
		{
			return _vault.Versions[_vault.IndexOf(objID.Type, objID.ID, -1)].ObjVer;
		}
	}

	public class VaultObjectPropertyOperations
	{
		readonly Vault _vault;
		internal VaultObjectPropertyOperations(Vault vault) { _vault = vault; }

		public PropertyValues GetProperties(ObjVer objVer, bool updateFromServer)
		{
			return _vault.Properties[_vault.IndexOf(objVer.Type, objVer.ID, objVer.Version)];
		}
	}

	public class VaultObjectFileOperations
	{
		readonly Vault _vault;
		internal VaultObjectFileOperations(Vault vault) { _vault = vault; }

		/// <summary>Writes the content of the given file version to the path.</summary>
		public void DownloadFile(int fileID, int fileVersion, string filePath)
		{
			byte[] content;
			if (!_vault.FileContents.TryGetValue(fileID + "/" + fileVersion, out content))
				throw new COMException(string.Format("Not found: file {0}, version {1}.", fileID, fileVersion));
			File.WriteAllBytes(filePath, content);
		}
	}
}
