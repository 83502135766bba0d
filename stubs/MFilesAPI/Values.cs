// Stand-in for the vault API (MFilesAPI): property values, typed values and lookups, only the members CyviRel.DocUtils calls.
using System;
using System.Collections;
using System.Collections.Generic;

namespace MFilesAPI
{
	public enum MFDataType
	{
		MFDatatypeUninitialized = 0,
		MFDatatypeLookup = 9,
		MFDatatypeMultiSelectLookup = 10
	}

	/// <summary>Base of the vault's collections: items are numbered from 1.</summary>
	public class OneBasedList<T> : IEnumerable<T>
	{
		readonly List<T> _items = new List<T>();

		public int Count { get { return _items.Count; } }

		public T this[int index] { get { return _items[index - 1]; } }

		public void Add(T item) { _items.Add(item); }

		public IEnumerator<T> GetEnumerator() { return _items.GetEnumerator(); }

		IEnumerator IEnumerable.GetEnumerator() { return _items.GetEnumerator(); }
	}

	public class Lookup
	{
		public int Item { get; set; }
		/// <summary>-1 points at the latest version of the item.</summary>
		public int Version { get; set; } = -1;
	}

	public class Lookups : OneBasedList<Lookup> { }

	public class TypedValue
	{
		public MFDataType DataType { get; set; }
		public object Value { get; set; }

		public void SetValueToLookup(Lookup lookup)
		{
			DataType = MFDataType.MFDatatypeLookup;
			Value = lookup;
		}

		public Lookup GetValueAsLookup()
		{
			if (DataType == MFDataType.MFDatatypeLookup)
				return (Lookup)Value;
			if (DataType == MFDataType.MFDatatypeMultiSelectLookup && ((Lookups)Value).Count > 0)
				return ((Lookups)Value)[1];
			throw new InvalidCastException("The value is not a lookup.");
		}

		public Lookups GetValueAsLookups()
		{
			if (DataType == MFDataType.MFDatatypeMultiSelectLookup)
				return (Lookups)Value;
			var lookups = new Lookups();
			lookups.Add(GetValueAsLookup());
			return lookups;
		}
	}

	public class PropertyValue
	{
		public int PropertyDef { get; set; }
		public TypedValue TypedValue { get; set; } = new TypedValue();
		public TypedValue Value { get { return TypedValue; } set { TypedValue = value; } }
	}

	public class PropertyValues : OneBasedList<PropertyValue>
	{
		/// <summary>Position (from 1) of the value of the given property definition, or -1.</summary>
		public int IndexOf(int propertyDef)
		{
			for (int i = 1; i <= Count; i++)
				if (this[i].PropertyDef == propertyDef)
					return i;
			return -1;
		}
	}

	public class PropertyDef
	{
		public int ID { get; set; }
		/// <summary>In braces, e.g. "{12345678-90AB-CDEF-1234-567890ABCDEF}".</summary>
		public string GUID { get; set; }
		/// <summary>The value list (object type) that a lookup property points into.</summary>
		public int ValueList { get; set; }
	}

	public class PropertyDefs : OneBasedList<PropertyDef> { }
}
