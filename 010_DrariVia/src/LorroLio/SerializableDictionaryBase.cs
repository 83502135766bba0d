/*
 * Wraps a TDict and forwards every IDictionary member to it, adding XML reading and writing so
 * XmlSerializer can handle the type. WriteXml emits one item element per entry, with key and value
 * children holding the serializer output for that key or value. ReadXml expects the same layout
 * and fills the wrapped dictionary. The caller's serializer writes and reads the wrapper element
 * itself, so WriteXml writes only the items, while ReadXml must step into and out of the wrapper.
 */
using System.Collections;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;

namespace DrariVia.LorroLio
{
    /// <summary>
    /// A dictionary that XmlSerializer can write and read: each entry is an "item" element holding
    /// a "key" and a "value" element.
    /// </summary>
    public class SerializableDictionaryBase<TDict, TKey, TValue> : IDictionary<TKey, TValue>, IXmlSerializable
        where TDict : IDictionary<TKey, TValue>, new()
    {
        /// <summary>
        /// The store behind every member; it is created in the parameterless constructor, which the
        /// copying constructor calls first, so it is never null when entries are added.
        /// </summary>
        protected TDict dictionary;

        public SerializableDictionaryBase()
        {
            dictionary = new TDict();
        }

        /// <summary>
        /// Copies each entry of dict into a fresh TDict, so later changes to dict do not reach this
        /// one.
        /// </summary>
        public SerializableDictionaryBase(IDictionary<TKey, TValue> dict) : this()
        {
            foreach (var pair in dict)
                dictionary.Add(pair);
        }

        public TValue this[TKey key] { get => dictionary[key]; set => dictionary[key] = value; }
        public ICollection<TKey> Keys => dictionary.Keys;
        public ICollection<TValue> Values => dictionary.Values;
        public int Count => dictionary.Count;
        public bool IsReadOnly => false;
        public void Add(TKey key, TValue value) => dictionary.Add(key, value);
        public void Add(KeyValuePair<TKey, TValue> item) => dictionary.Add(item);
        public void Clear() => dictionary.Clear();
        public bool Contains(KeyValuePair<TKey, TValue> item) => dictionary.Contains(item);
        public bool ContainsKey(TKey key) => dictionary.ContainsKey(key);
        public void CopyTo(KeyValuePair<TKey, TValue>[] array, int arrayIndex) => dictionary.CopyTo(array, arrayIndex);
        public bool Remove(TKey key) => dictionary.Remove(key);
        public bool Remove(KeyValuePair<TKey, TValue> item) => dictionary.Remove(item);
        public bool TryGetValue(TKey key, out TValue value) => dictionary.TryGetValue(key, out value);
        public IEnumerator<KeyValuePair<TKey, TValue>> GetEnumerator() => dictionary.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => dictionary.GetEnumerator();

        public XmlSchema GetSchema()
        {
            return null;
        }

        public void ReadXml(XmlReader reader)
        {
            var keySerializer = new XmlSerializer(typeof(TKey));
            var valueSerializer = new XmlSerializer(typeof(TValue));

            // IsEmptyElement must be read before Read moves past the wrapper's start tag; a
            // self-closing wrapper such as <dict/> leaves nothing more to consume.
            bool isEmpty = reader.IsEmptyElement;
            reader.Read();
            if (isEmpty)
                return;

            reader.MoveToContent();
            // Each pass consumes one whole item, key then value, and the loop stops at the
            // wrapper's end tag.
            while (reader.NodeType != XmlNodeType.EndElement)
            {
                reader.ReadStartElement("item");
                reader.ReadStartElement("key");
                var key = (TKey)keySerializer.Deserialize(reader);
                reader.ReadEndElement();
                reader.ReadStartElement("value");
                var value = (TValue)valueSerializer.Deserialize(reader);
                reader.ReadEndElement();
                reader.ReadEndElement();
                // Uses the indexer rather than Add, so a key repeated in the XML keeps its last
                // value instead of throwing.
                dictionary[key] = value;
                reader.MoveToContent();
            }

            // Consumes the wrapper's end tag so the caller's reader continues after this element.
            reader.ReadEndElement();
        }

        public void WriteXml(XmlWriter writer)
        {
            var keySerializer = new XmlSerializer(typeof(TKey));
            var valueSerializer = new XmlSerializer(typeof(TValue));

            // For a string key "a" mapped to int 1, this writes an item whose key holds
            // <string>a</string> and whose value holds <int>1</int>.
            foreach (var pair in dictionary)
            {
                writer.WriteStartElement("item");
                writer.WriteStartElement("key");
                keySerializer.Serialize(writer, pair.Key);
                writer.WriteEndElement();
                writer.WriteStartElement("value");
                valueSerializer.Serialize(writer, pair.Value);
                writer.WriteEndElement();
                writer.WriteEndElement();
            }
        }
    }
}
