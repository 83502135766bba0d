using System.Collections.Generic;

namespace DrariVia.LorroLio
{
    // NOTE: Class defined for sake of convenience rather than writing out the full declaration each time.
    //
    public class SerializableDictionary<TKey, TValue>
        : SerializableDictionaryBase<Dictionary<TKey, TValue>, TKey, TValue>
    {
        public SerializableDictionary() { }
        /// <summary>
        /// The incoming dictionary is handed to the base type, which decides how its entries are
        /// taken over.
        /// </summary>
        public SerializableDictionary(IDictionary<TKey, TValue> dict) : base(dict)
        { }
    }
}
