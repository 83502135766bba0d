/*
 * Holds the grid-reading options for one page, written to XML as attributes with a GridRegion
 * child element. Lists of these are built one per page in three ways: converted from an older
 * single GridSetting through ConvertGridSetting and ConvertGridSettingToList, created from fixed
 * defaults through CreateDefault, or cloned from an existing option through CreateWiseCopy. Colors
 * live in Color fields that XML skips, and the int properties lineColor and labelColor carry them
 * as ARGB values. The exclusion strings are stored raw and split into tokens by ParseExclusion.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Xml.Serialization;

namespace DrariVia.LorroLio {

    internal class GridOption {

        /// <summary>
        /// Members not set here keep their type defaults: the counts are 0, the label types and
        /// directions take enum value 0, Region is null and both colors are Color.Empty, whose ARGB
        /// value is 0.
        /// </summary>
        public GridOption() {
            // Set reasonable defaults
            Display = GridDisplayConstant.GridAndLabels;

            // Disable our grid reading by default.
            Enabled = false;

            // No over-sized grid by default
            GridExtents = false;

            // Empty exclusion lists (PDF-197)
            RowLabelsToExclude = "";
            ColLabelsToExclude = "";
        }

        [XmlAttribute(AttributeName = "ColumnLabelType")]
        public GridLabelType ColumnLabelType;

        [XmlAttribute(AttributeName = "RowLabelType")]
        public GridLabelType RowLabelType;
        
        [XmlAttribute(AttributeName = "RowCount")]
        public int RowCount;
        
        [XmlAttribute(AttributeName = "ColumnCount")]
        public int ColumnCount;

        private string rowStartValue_;

        [XmlAttribute(AttributeName = "RowStartValue")]
        public string RowStartValue {
            // Lazily fills an empty value from RowLabelType ("A" for Letters, "1" otherwise) and
            // stores it, so a read never returns empty. The value is fixed at that first read:
            // changing RowLabelType afterwards does not change it, while assigning "" brings the
            // default back on the next read.
            get { 
                if (String.IsNullOrEmpty(rowStartValue_))
                    if (RowLabelType == GridLabelType.Letters)
                        rowStartValue_ = "A";
                    else
                        rowStartValue_ = "1";

                return rowStartValue_; 
            }
            set { rowStartValue_ = value; }
        }

        private string columnStartValue_;

        [XmlAttribute(AttributeName = "ColumnStartValue")]
        public string ColumnStartValue {
            get
            {
                // Uses the same lazy default as RowStartValue, keyed on ColumnLabelType.
                if (String.IsNullOrEmpty(columnStartValue_))
                    if (ColumnLabelType == GridLabelType.Letters)
                        columnStartValue_ = "A";
                    else
                        columnStartValue_ = "1";

                return columnStartValue_;
            }
            set { columnStartValue_ = value; }
        }

        [XmlAttribute(AttributeName = "Enabled")]
        public bool Enabled;
        
        [XmlAttribute(AttributeName = "GridExtents")]
        public bool GridExtents;
        
        [XmlAttribute(AttributeName = "RowDirection")]
        public GridRowCountDirection RowDirection;

        [XmlAttribute(AttributeName = "ColumnDirection")]
        public GridColumnCountDirection ColumnDirection;

        [XmlAttribute(AttributeName = "Display")]
        public GridDisplayConstant Display;

        [XmlElement(ElementName = "GridRegion")]
        public GridBoundary Region;

        /// <summary>
        /// Carries LineColor to and from XML as its 32-bit ARGB int. Color.FromArgb yields an
        /// unnamed Color, so after a load LineColor == Color.Lime is false even when ToArgb
        /// matches.
        /// </summary>
        [XmlAttribute(AttributeName="LineColor")]
        public int lineColor {
            get { return LineColor.ToArgb();}
            set { LineColor = Color.FromArgb(value); }
        }

        /// <summary>
        /// Does the same ARGB conversion for LabelColor.
        /// </summary>
        [XmlAttribute(AttributeName = "LabelColor")]
        public int labelColor {
            get { return LabelColor.ToArgb(); }
            set { LabelColor = Color.FromArgb(value); }
        }

        [XmlIgnore]
        public Color LineColor;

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
        /// Returns null when setting is null. LineColor is read through the int lineColor because
        /// GridSetting keeps its Color field private. The region at oldRegionIndex is copied into a
        /// new boundary; when there are no regions or the index is past the end, a zero boundary
        /// with markupIndex -1 is used instead. Only the upper bound is checked, so oldRegionIndex
        /// must not be negative.
        /// </summary>
        public static GridOption ConvertGridSetting(GridSetting setting, int oldRegionIndex) {
            GridOption option = null;
            if (setting != null) {
                option = new GridOption {
                    Display = setting.Display,
                    Enabled = setting.Enabled,
                    GridExtents = setting.GridExtents,

                    RowLabelsToExclude = setting.RowLabelsToExclude,
                    ColLabelsToExclude = setting.ColLabelsToExclude,

                    LabelColor = setting.LabelColor,
                    LineColor = Color.FromArgb(setting.lineColor),
                    RowLabelType = setting.RowLabelType,
                    ColumnLabelType = setting.ColumnLabelType,
                    RowDirection = setting.RowDirection,
                    ColumnDirection = setting.ColumnDirection,
                    RowCount = setting.RowCount,
                    ColumnCount = setting.ColumnCount,
                };

                // GridSetting has no start values, so they are derived from the label types:
                // Letters gives "A" and anything else gives "1".
                if (option.RowLabelType == GridLabelType.Letters)
                    option.RowStartValue = "A";
                else
                    option.RowStartValue = "1";

                if (option.ColumnLabelType == GridLabelType.Letters)
                    option.ColumnStartValue = "A";
                else
                    option.ColumnStartValue = "1";
                
                // take the region at the given index, logic will have to change if we support more than single set of coordinates per page
                List<GridRegion> regions = setting.Regions;                
                if (regions != null && regions.Count > 0 && oldRegionIndex < regions.Count) {
                    option.Region = new GridBoundary(regions[oldRegionIndex].TopOffset, regions[oldRegionIndex].BottomOffset,
                                                     regions[oldRegionIndex].LeftOffset, regions[oldRegionIndex].RightOffset);
                    option.Region.markupIndex = regions[oldRegionIndex].markupIndex;
                } else { // PDF-067
                    option.Region = new GridBoundary(0d, 0d, 0d, 0d);
                    option.Region.markupIndex = -1;
                }
            }
            return option;
        }

        /// <summary>
        /// Returns null for a null setting and an empty list when docPageCnt is zero or less. Every
        /// page first gets region 0, then each later region replaces the boundary of the 1-based
        /// page it names. Example: with 3 pages and regions r0, r1 on page 2 and r2 on page 5,
        /// pages 1 and 3 keep r0, page 2 gets r1, and r2 is dropped because 5 exceeds 3. If two
        /// regions name the same page, the later one wins.
        /// </summary>
        public static List<GridOption> ConvertGridSettingToList(GridSetting setting, int docPageCnt) {
            List<GridOption> options = null;
            if (setting != null) {
                options = new List<GridOption>();
                // create for every page and copy settings from setting but used default regions
                for (int i = 1; i <= docPageCnt; i++) {                
                    GridOption option = ConvertGridSetting(setting, 0);
                    options.Add(option);
                }

                // PDF-259 - The 'Regions' bit was a different index, retrieve the page (which is
                // the most accurate)
                List<GridRegion> regions = setting.Regions;
                // Starts at 1 because region 0 is already on every page; a region naming page 0 or
                // less is skipped.
                for (int i = 1; regions != null && i < regions.Count; i++) {
                    int page = regions[i].Page;
                    if (page > 0 && page <= docPageCnt) {
                        options[page - 1].Region = new GridBoundary(regions[i].TopOffset, regions[i].BottomOffset, regions[i].LeftOffset, regions[i].RightOffset);
                        options[page - 1].Region.markupIndex = regions[i].markupIndex;
                    }
                }
            }
            return options;
        }

        /// <summary>
        /// Returns null, not an empty list, when pageCnt is zero or less; otherwise each page gets
        /// its own instance, so editing one page leaves the others alone.
        /// </summary>
        internal static List<GridOption> CreateDefault(int pageCnt) {
            List<GridOption> options = null;
            if (pageCnt > 0) {
               options = new List<GridOption>();

                for (int i = 1; i <= pageCnt; i++)
                    options.Add(CreateDefault());                
            }
            return options;
        }

        /// <summary>
        /// Enabled stays false and Display stays GridAndLabels from the constructor, and the region
        /// is a zero boundary with markupIndex -1.
        /// </summary>
        internal static GridOption CreateDefault() {
            return new GridOption() {
                LabelColor = Color.Blue,
                LineColor = Color.Lime,
                RowLabelType = GridLabelType.Letters,
                RowStartValue = "A",
                ColumnLabelType = GridLabelType.Numbers,
                ColumnStartValue = "1",
                RowDirection = GridRowCountDirection.BottomToTop,
                ColumnDirection = GridColumnCountDirection.RightToLeft,
                RowCount = 4,
                ColumnCount = 6,

                Region = new GridBoundary()
            };
        }

        /// <summary>
        /// Returns null when pageCnt is zero or less; otherwise each element is a separate copy of
        /// this option.
        /// </summary>
        internal List<GridOption> CreateWiseCopy(int pageCnt) {
            List<GridOption> options = null;
            if (pageCnt > 0) {
                options = new List<GridOption>();

                for (int i = 1; i <= pageCnt; i++)
                    options.Add(CreateWiseCopy());
            }

            return options;
        }

        /// <summary>
        /// Start values are read through their getters, so an empty value on this option is first
        /// filled with "A" or "1" on this option too, and the copy gets that value.
        /// </summary>
        internal GridOption CreateWiseCopy() {
            GridOption copy = new GridOption {
                ColumnLabelType = ColumnLabelType,
                RowLabelType = RowLabelType,
                ColumnCount = ColumnCount,
                RowCount = RowCount,
                ColumnDirection = ColumnDirection,
                RowDirection = RowDirection,
                ColumnStartValue = ColumnStartValue,
                RowStartValue = RowStartValue,
                Enabled = Enabled,
                GridExtents = GridExtents,
                Display = Display,
                LineColor = LineColor,
                LabelColor = LabelColor,
            };
            
            // PDF-197 - This was simply missing, but can be copied here.
            copy.ColLabelsToExclude = this.ColLabelsToExclude;
            copy.RowLabelsToExclude = this.RowLabelsToExclude;

            GridBoundary bound = Region; // local for null check
            if (bound != null) {
                // A new boundary is built so the copy and the source never share one; a null
                // Region stays null in the copy.
                copy.Region = new GridBoundary(bound.TopOffset, bound.BottomOffset,
                                                      bound.LeftOffset, bound.RightOffset);
                copy.Region.markupIndex = bound.markupIndex;
            }

            return copy;
        }

        /// <summary>
        /// Transforms a string into a collection of strings, by commas or white space characters.
        /// </summary>
        public static IList<string> ParseExclusion(string labelsToExclude) {
            // Null gives null, while an empty or separator-only string gives an empty list. Runs
            // of separators yield no empty tokens, so "A, B,,3 4" gives A, B, 3 and 4.
            if (labelsToExclude == null)
                return null;

            List<string> list = new List<string>();
            StringBuilder sb = new StringBuilder();
            foreach (char ch in labelsToExclude) {
                if (ch == ',' || Char.IsWhiteSpace(ch)) {
                    if (sb.Length > 0) {
                        list.Add(sb.ToString());
                        // Setting the length to zero reuses the builder for the next token.
                        sb.Length = 0;
                    }
                } else
                    sb.Append(ch);
            }

            // Flushes the last token, which has no separator after it.
            if (sb.Length > 0)
                list.Add(sb.ToString());

            return list;
        }
    }
}
