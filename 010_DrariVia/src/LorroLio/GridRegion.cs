/*
 * Stores one rectangular area on a page as a page number, four offsets and a markup index, each
 * read and written as an XML attribute. The public constructor sets markupIndex to -1, while the
 * parameterless one leaves it at the field default of 0.
 */
using System.Xml.Serialization;

namespace DrariVia.LorroLio
{
    public class GridRegion
    {
        [XmlAttribute("Page")]
        public int Page;
        [XmlAttribute("TopOffset")]
        public double TopOffset;
        [XmlAttribute("BottomOffset")]
        public double BottomOffset;
        [XmlAttribute("LeftOffset")]
        public double LeftOffset;
        [XmlAttribute("RightOffset")]
        public double RightOffset;
        [XmlAttribute("MarkupIndex")]
        public int markupIndex;

        public const double DefaultOffset = 0;
        /// <summary>
        /// Do not remove. Used for deserialization of project files
        /// </summary>
        private GridRegion() { }
        public GridRegion(int page, double topOffset, double bottomOffset, double leftOffset, double rightOffset)
        {
            markupIndex = -1;
            this.Page = page;
            TopOffset = topOffset;
            BottomOffset = bottomOffset;
            LeftOffset = leftOffset;
            RightOffset = rightOffset;
        }
    }
}
