using System;
using System.Collections.Generic;

using MFilesAPI;

namespace CyviRel.DocUtils
{
    /// <summary>
    /// Resolves the value of an M-Files Property Value path with respect to other M-Files metadata.
    /// </summary>
    internal class MFPropertyResolver
    {
        MFilesAPI.Vault _v;
        MFilesAPI.PropertyValues _props;
        MFilesAPI.ObjVer _objVer;
        bool _alwaysUseInternalId;
        /// <summary>
        /// M-Files PropertyDef GUID Table
        /// Used to avoid the overhead of calling GetPropertyDef for every GUID path component
        /// </summary>
        Dictionary<string, int> _propDefsByGuid = null;
        /// <summary>
        /// Built on first use and kept for the life of this resolver. Keys are the 32 hex digits of
        /// each GUID, e.g. "{12345678-90AB-CDEF-1234-567890ABCDEF}" becomes
        /// "1234567890ABCDEF1234567890ABCDEF".
        /// </summary>
        public Dictionary<string, int> PropertyDefGUIDTable
        {
            get
            {
                // Check cache
                if (_propDefsByGuid == null)
                {
                    // Load cache
                    _propDefsByGuid = new Dictionary<string, int>();

                    // Needs the vault given to the four-argument constructor, because the
                    // parameterless constructor leaves it unset.
                    foreach (MFilesAPI.PropertyDef def in _v.PropertyDefOperations.GetPropertyDefs())
                    {

                        // Remove {} brackets and dash separators before adding to the cache
                        string key = def.GUID.Replace("-", "").Substring(1, 32);

                        // Add throws on a repeated key, so two definitions with the same
                        // normalised GUID stop the table from loading.
                        _propDefsByGuid.Add(key, def.ID);
                    }
                }

                return _propDefsByGuid;
            }
        }
        /// <summary>
        /// Default Constructor
        /// </summary>
        public MFPropertyResolver()
        {
        }

        /// <summary>
        /// Resolves an M-Files Property Value Path against the given ObjVer and PropertyValues.
        /// </summary>
        /// <param name="vault"></param>
        /// <param name="objVer"></param>
        /// <param name="properties"></param>
        /// <param name="alwaysUseInternalId">
        /// When true, the returned value for PV_ID paths will be ObjVer.ID instead of Object Version DisplayID (i.e. internal M-Files object ID instead of the human-readable object type prefixed alternative).
        /// </param>
        public MFPropertyResolver(MFilesAPI.Vault vault, MFilesAPI.ObjVer objVer, MFilesAPI.PropertyValues properties, bool alwaysUseInternalId = false)
        {
            _v = vault;
            _objVer = objVer;
            _props = properties;
            _alwaysUseInternalId = alwaysUseInternalId;
        }

        /// <summary>
        /// Resolves an M-Files Property Value Path to a TypedValue using existing context information
        /// </summary>
        public MFilesAPI.TypedValue ResolveValue(string propPath)
        {
            // A path is "MFiles_" followed by '_'-separated components, e.g. "MFiles_P1025n2_ID".
            // Each component except the last names a lookup property to follow, and the last names
            // the value to return.
            if (!propPath.StartsWith("MFiles_"))
            {
                throw new ArgumentException("propPath is not a valid M-Files Property Value path. (Must begin with 'MFiles_')");
            }

            propPath = propPath.Substring(7);

            // Each queued component is consumed by one level of recursion.
            Queue<string> pathComponentQueue = new Queue<string>(propPath.Split('_'));

            return ResolveValueRecurse(_objVer, _props, null, pathComponentQueue);
        }

        /// <summary>
        /// Returns the TypedValue of the properties within a PropertyValues object consistent with an M-Files Property Value Path
        /// </summary>
        /// <remarks>
        /// Recursive implementation, components may be DisplayID (ID), Version (Ver), Standard (PD) or GUID (PG) PropertyDef references with an optional 'n' value index.
        /// </remarks>
        private MFilesAPI.TypedValue ResolveValueRecurse(MFilesAPI.ObjVer objVer, MFilesAPI.PropertyValues propVals, MFilesAPI.TypedValue value, Queue<string> pathQueue)
        {
            // Only the top-level call passes null. The same instance is passed down through the
            // lookups, so the final component fills it in.
            if (value == null)
            {
                value = new TypedValue();
            }

            // pathComponent is the current component of the M-Files Property Value path
            string pathComponent = pathQueue.Dequeue();

            // ID = Extract the DisplayID from the ObjVer and use it to populate the typedValue (superceeds any other M-Files Property Value path component)
            if (pathComponent == "ID")
            {
                // If we are working from a procenv (M-Files Server Task OR Event Handler) then we have to use the internal ID as "ObjIDClass" is not live enough to be updated by the event handlers.
                if (_alwaysUseInternalId)
                {
                    value.Value = objVer.ID;
                }
                else
                {
                    // Reads the object info only to get its display ID. The internal ID is used
                    // when no display ID is available.
                    MFilesAPI.ObjectVersion ov = _v.ObjectOperations.GetObjectInfo(objVer, false, true);
                    if (ov.DisplayIDAvailable == true)
                    {
                        value.Value = ov.DisplayID;
                    }
                    else
                    {
                        // Just in case we don't have access to the updated display ID
                        value.Value = objVer.ID;
                    }
                }
            }
            // Ver = Extract the ObjID.Version parameter from the ObjVer and use it to populate the typedValue (superceeds any other M-Files Property Value path component)
            else if (pathComponent == "Ver")
            {
                // ID and Ver both end the walk, so any components still queued are never read.
                value.Value = objVer.Version;
            }
            else
            {
                // Potential integer lookup index or index range start component
                string[] index = pathComponent.Split('n');
                // A component is a property reference, optionally followed by 'n' and a value
                // index: "P1025" reads property 1025, and "P1025n2" selects value 2 of it. GUID
                // hex digits contain no 'n', so splitting on 'n' leaves PG components whole.
                int propertyDefID;

                // PG (GUID) PropertyDef components
                if (index[0].StartsWith("PG"))
                {
                    // The text after "PG" must match a table key exactly, including letter case.
                    // An unknown GUID throws KeyNotFoundException.
                    propertyDefID = PropertyDefGUIDTable[index[0].Substring(2)];
                }

                // Common PropertyDef components
                else
                {
                    // Only the first character is skipped, so the rest must be a plain number from
                    // 0 to 65535; anything else makes Convert throw.
                    propertyDefID = Convert.ToUInt16(index[0].Substring(1));
                }

                int valUINDEX;

                // Non-indexed PV_PD | PV_PG component
                if (index.Length <= 1)
                {
                    valUINDEX = 0;
                }

                // Indexed PV_PDnIdx | PV_PGnIdx component
                else
                {
                    // An index of 0 behaves the same as no index.
                    valUINDEX = Convert.ToUInt16(index[1]);
                }

                // Find the property code inside the property bag
                int propVal = propVals.IndexOf(propertyDefID);
                if (propVal == -1)
                {
                    throw new Exception("M-Files path not resolvable.");
                }

                // Components remain, so this property must be a lookup whose target object
                // supplies the properties for the next component.
                if (pathQueue.Count > 0)
                {
                    // Extract properties from object behind the lookup and resolve next segment against it.
                    MFilesAPI.ObjVer lookupObjVer = getObjVer(_v, propVals[propVal], valUINDEX);
                    if (lookupObjVer != null)
                    {
                        MFilesAPI.PropertyValues lookupPropBag = _v.ObjectPropertyOperations.GetProperties(lookupObjVer, true);
                        value = ResolveValueRecurse(lookupObjVer, lookupPropBag, value, pathQueue);
                    }
                    else
                    {
                        // getObjVer returns null for any failure, so an unreadable lookup and a
                        // missing target both end here.
                        throw new Exception("M-Files path not resolvable.");
                    }
                }
                else
                {
                    // If the referenced property is Multi-Valued and a value index was supplied, resolve to the given position.
                    if (propVals[propVal].TypedValue.DataType == MFDataType.MFDatatypeMultiSelectLookup && valUINDEX > 0)
                    {
                        // With index 0, a multi-select property goes to the else branch and
                        // returns the whole value, not its first item.
                        value.SetValueToLookup(propVals[propVal].TypedValue.GetValueAsLookups()[valUINDEX]);
                    }
                    else
                    {
                        // Return the value
                        value = propVals[propVal].Value;
                    }
                }
            }

            return value;
        }

        /// <summary>
        /// Index 0 reads the value as a single lookup. Any other index picks that item from the
        /// multi-select lookup list.
        /// </summary>
        private Lookup getLookup(PropertyValue propVal, int index)
        {
            if (index == 0)
            {
                return propVal.Value.GetValueAsLookup();
            }
            else
            {
                return propVal.Value.GetValueAsLookups()[index];
            }
        }

        /// <summary>
        /// Builds the version of the object a lookup points to. Any exception is swallowed and
        /// reported as null.
        /// </summary>
        private ObjVer getObjVer(Vault vault, PropertyValue propVal, int index)
        {
            try
            {
                Lookup lkup = getLookup(propVal, index);
                PropertyDef pd = vault.PropertyDefOperations.GetPropertyDef(propVal.PropertyDef);

                // If the Version ID is -1, we are interested in the latest version of the identified Object
                if (lkup.Version == -1)
                {
                    ObjID objId = new ObjIDClass();
                    // The object type is the value list that the property definition refers to.
                    objId.SetIDs(pd.ValueList, lkup.Item);

                    return vault.ObjectOperations.GetLatestObjVer(objId, true, true);
                }
                else
                {
                    ObjVer objVer = new ObjVerClass();

                    objVer.SetIDs(pd.ValueList, lkup.Item, lkup.Version);
                    return objVer;
                }
            }
            catch
            {
                return null;
            }
        }
    }
}
