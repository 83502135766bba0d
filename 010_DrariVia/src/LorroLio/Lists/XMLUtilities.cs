/*
 * Filters text down to the characters allowed by the XML Char ranges listed below, returning an
 * empty string for null or empty input.
 */
using System;
using System.Linq;
using System.Text;
using System.Xml.Serialization;

namespace DrariVia.LorroLio.Lists
{
    internal class XMLUtilities
    {
        public static string StripIllegalXMLChars(string text)
        {
            if (string.IsNullOrEmpty(text))
                return string.Empty;

            StringBuilder sb_xml_data = new StringBuilder();
            foreach (char each_char in text)
                if (each_char == '\t'  // 0x09
                    || each_char == '\n'  // 0x0A
                    || each_char == '\r'  // 0x0D
                    || (each_char >= 0x20 && each_char <= 0xD7FF)  // see XML schema Char declaration
                    || (each_char >= 0xE000 && each_char <= 0xFFFD))  // see XML schema Char declaration
                {
                    sb_xml_data.Append(each_char);
                }

            return sb_xml_data.ToString();
        }
    }

}
