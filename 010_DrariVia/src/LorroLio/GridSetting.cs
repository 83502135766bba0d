using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Xml.Serialization;

namespace DrariVia.LorroLio {

    /// <summary>
    /// Additional information concerning reading from drawings which employ enumerated or lettered grids which
    /// extend outside the trim box.
    /// </summary>
    /// <remarks>These options are cached and stored within the user's settings-pdf-IX.xml file.</remarks>
    public class GridSetting {
        [XmlAttribute(AttributeName="ColumnLabelType")]
        public GridLabelType ColumnLabelType;
        [XmlAttribute(AttributeName="RowLabelType")]
        public GridLabelType RowLabelType;
        [XmlAttribute(AttributeName="RowCount")]
        public int RowCount;
        [XmlAttribute(AttributeName="ColumnCount")]
        public int ColumnCount;
        [XmlAttribute(AttributeName="Enabled")]
        public bool Enabled;
        [XmlAttribute(AttributeName="GridExtents")]
        public bool GridExtents;
        [XmlAttribute(AttributeName="RowDirection")]
        public GridRowCountDirection RowDirection;
        [XmlAttribute(AttributeName="ColumnDirection")]
        public GridColumnCountDirection ColumnDirection;
        [XmlAttribute(AttributeName="Display")]
        public GridDisplayConstant Display;
        [XmlElement(ElementName="GridRegion")]
        public List<GridRegion> Regions;
        /// <summary>
        /// Only the public lineColor integer is serialized, and this field holds the value at run
        /// time.
        /// </summary>
        [XmlIgnore]
        private Color LineColor;
        [XmlAttribute(AttributeName = "LineColor")]
        public int lineColor { 
            get { return LineColor.ToArgb(); } 
            set { LineColor = Color.FromArgb(value); } 
        }
        
        [XmlAttribute(AttributeName="LabelColor")]
        public int labelColor { 
            get { return LabelColor.ToArgb(); } 
            set { LabelColor = Color.FromArgb(value); } 
        }
        
        [XmlIgnore]
        public Color LabelColor;

        /// <summary>
        /// Row labels or pseudo indexes to ignore when searching for grid points. (PDF-197)
        /// </summary>
        [XmlAttribute(AttributeName = "RowLabelsToExclude")]
        public string RowLabelsToExclude;

        /// <summary>
        /// Column labels or pseudo indexes to ignore when searching for grid points. (PDF-197)
        /// </summary>
        [XmlAttribute(AttributeName = "ColLabelsToExclude")]
        public string ColLabelsToExclude;

        /// <summary>
        /// Everything else keeps its type default: counts are 0, Enabled is false and Regions is
        /// null.
        /// </summary>
        public GridSetting() {
            Display = GridDisplayConstant.GridAndLabels;
        }

        public static GridSetting CreateDefault() {
            // Regions starts as an empty list, not null, and ColumnLabelType keeps its enum
            // default.
            return new GridSetting {
                LabelColor = Color.Blue,
                LineColor = Color.Lime,
                RowLabelType = GridLabelType.Numbers,
                Regions = new List<GridRegion>(),
                RowCount = 4,
                ColumnCount = 6
            };
        }

        public GridSetting CreateWiseCopy() {
            // Regions starts empty rather than copied, and Enabled and GridExtents come back
            // false.
            return new GridSetting {
                ColumnLabelType = ColumnLabelType,
                RowLabelType = RowLabelType,
                ColumnCount = ColumnCount,
                RowCount = RowCount,
                ColumnDirection = ColumnDirection,
                RowDirection = RowDirection,
                Display = Display,
                LineColor = LineColor,
                LabelColor = LabelColor,
                Regions = new List<GridRegion>(),
                ColLabelsToExclude = ColLabelsToExclude,
                RowLabelsToExclude = RowLabelsToExclude
            };
        }

        /// <summary>
        /// Transforms a string into a collection of strings, by commas or white space characters.
        /// </summary>
        public static IList<string> ParseExclusion(string labelsToExclude) {
            // Follows the same rules as GridOption.ParseExclusion: null gives null, and "A, B  C"
            // gives three entries.
            if (labelsToExclude == null)
                return null;

            List<string> list = new List<string>();
            StringBuilder sb = new StringBuilder();
            foreach (char ch in labelsToExclude) {
                if (ch == ',' || Char.IsWhiteSpace(ch)) {
                    if (sb.Length > 0) {
                        list.Add(sb.ToString());
                        sb.Length = 0;
                    }
                } else
                    sb.Append(ch);
            }

            if (sb.Length > 0)
                list.Add(sb.ToString());

            return list;
        }
    }


    /// <summary>
    /// Information about the region and offsets of the grid on every page.
    /// </summary>
    /// <remarks>Default offsets are zero.
    /// <list type="bullet">
    /// <item>Negative offsets take the bulleted item off the page in the direction specified.</item>
    /// <item>Positive offsets add whitespace to the page in the direction specified.</item>
    /// </list>
    /// </remarks>
    public class GridBoundary {

        /// <summary>
        /// Default offset is zero (0).
        /// </summary>
        public const double DefaultOffset = 0;

        /// <summary>
        /// Create a default grid boundary.
        /// </summary>
        public GridBoundary()
            : this(DefaultOffset, DefaultOffset, DefaultOffset, DefaultOffset) {
            markupIndex = -1;
        }

        /// <summary>
        /// Create a grid boundary.
        /// </summary>
        public GridBoundary(double topOffset, double bottomOffset, double leftOffset, double rightOffset) {
            // markupIndex starts at -1, the same value ConvertGridSetting gives a page with no
            // stored region. The parameterless constructor leaves all offsets at zero.
            markupIndex = -1;
            TopOffset = topOffset;
            BottomOffset = bottomOffset;
            LeftOffset = leftOffset;
            RightOffset = rightOffset;
        }

        [XmlAttribute(AttributeName = "TopOffset")]
        public double TopOffset;

        [XmlAttribute(AttributeName = "BottomOffset")]
        public double BottomOffset;

        [XmlAttribute(AttributeName = "LeftOffset")]
        public double LeftOffset;

        [XmlAttribute(AttributeName = "RightOffset")]
        public double RightOffset;

        [XmlAttribute(AttributeName = "MarkupIndex")]
        public int markupIndex;
    }
}
