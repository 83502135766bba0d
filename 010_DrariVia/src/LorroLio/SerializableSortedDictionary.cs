using System.Collections.Generic;

namespace DrariVia.LorroLio
{
    // NOTE: Class defined for sake of convenience rather than writing out the full declaration each time.
    //
    public class SerializableSortedDictionary<TKey, TValue>
        : SerializableDictionaryBase<SortedDictionary<TKey, TValue>, TKey, TValue>
    {
        public SerializableSortedDictionary() : base() { }
        public SerializableSortedDictionary(IDictionary<TKey, TValue> dict) : base(dict)
        { }

        /// <summary>
        /// Replaces the base dictionary so entries are ordered by the given comparer instead of the
        /// key type's default.
        /// </summary>
        public SerializableSortedDictionary(IComparer<TKey> comparer)
        {
            this.dictionary = new SortedDictionary<TKey, TValue>(comparer);
        }

        /// <summary>
        /// Copies the entries of dict into a new sorted dictionary ordered by comparer; duplicate
        /// keys under that comparer throw.
        /// </summary>
        public SerializableSortedDictionary(IDictionary<TKey,TValue> dict, IComparer<TKey> comparer)
        {
            this.dictionary = new SortedDictionary<TKey, TValue>(dict, comparer);
        }
    }
}
