/*
 * Keeps one process-wide list of SubType entries plus name constants, and answers lookups against
 * that list. The list starts empty; Items hands out the same list object, so entries added through
 * it are what the lookups search. Lookups scan in list order and return the first match, or null
 * when nothing matches.
 */
using DrariVia.API;
using DrariVia.LorroLio.Lists;
using System;
using System.Collections.Generic;
using System.Linq;

namespace DrariVia.LorroLio
{
    internal static class SubTypes
    {
        public const string UNDEFINED = "";
        public const string ANGULAR = "ANGULAR";
        public const string LINEAR = "LINEAR";
        public const string DIAMETRIC = "DIAMETRIC";
        public const string RADIAL = "RADIAL";
        public const string WELD = "WELD";
        public const string SURFACEROUGHNESS = "SURFACE ROUGHNESS";
        public const string ANGULARITY = "ANGULARITY";
        public const string CIRCULARRUNOUT = "CIRCULAR RUNOUT";
        public const string CIRCULARITY = "CIRCULARITY";
        public const string CONCENTRICITY = "CONCENTRICITY";
        public const string CYLINDRICITY = "CYLINDRICITY";
        public const string FLATNESS = "FLATNESS";
        public const string PARALLELISM = "PARALLELISM";
        public const string PERPENDICULARITY = "PERPENDICULARITY";
        public const string POSITION = "POSITION";
        public const string PROFILEOFALINE = "PROFILE OF A LINE";
        public const string PROFILEOFASURFACE = "PROFILE OF A SURFACE";
        public const string STRAIGHTNESS = "STRAIGHTNESS";
        public const string SYMMETRY = "SYMMETRY";
        public const string TOTALRUNOUT = "TOTAL RUNOUT";
        public const string AUTOBALLOON = "AUTOBALLOON";
        public const string SMARTEXTRACT = "SMART EXTRACT";

        static List<SubType> _list = new List<SubType>();

        public static List<SubType> Items
        {
            get { return _list; }
        }
        /// <summary>
        /// Entries with an empty name never match, and the name compare ignores case, so "weld"
        /// finds a WELD entry of the same type.
        /// </summary>
        public static SubType GetSubTypeByName(AttributeType type, string name)
        {
            SubType res = null;
            foreach (var item in _list)
                if (item.Type == type && !string.IsNullOrEmpty(item.Name)
                    && item.Name.Equals(name, StringComparison.InvariantCultureIgnoreCase))
                {
                    res = item;
                    break;
                }

            return res;
        }
        /// <summary>
        /// UNDEFINED always comes first, so an empty string heads the result even when no entry has
        /// the given type.
        /// </summary>
        public static string[] GetSubTypes(AttributeType type)
        {
            var res = new List<string>();
            res.Add(UNDEFINED);
            foreach (var item in _list)
                if (item.Type == type) res.Add(item.Name);

            return res.ToArray();
        }

        /// <summary>
        /// Compares the enum's integer value with Id, which stays -1 for entries whose Id was never
        /// set.
        /// </summary>
        public static SubType Get(SubTypeIds id)
        {
            return _list.FirstOrDefault(st => st.Id == (int)id);
        }
    }
}
