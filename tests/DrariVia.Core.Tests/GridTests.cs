/*
 * Checks how a GridSetting expands into one GridOption per page, how defaults and copies are made,
 * how exclusion lists are parsed, and that XML serialization keeps the colours.
 */
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Xml.Serialization;
using DrariVia.LorroLio;
using Xunit;

namespace DrariVia.Core.Tests
{
    public class GridTests
    {
        [Fact]
        public void ConvertGridSettingToList_OneOptionPerPageWithItsRegion()
        {
            var setting = GridSetting.CreateDefault();
            setting.RowLabelsToExclude = "I, O";
            setting.Regions.Add(new GridRegion(1, 1, 2, 3, 4));
            setting.Regions.Add(new GridRegion(3, 5, 6, 7, 8) { markupIndex = 2 });

            // With 3 pages the list has three options, and the defaults start rows at "1", start
            // columns at "A" and draw lime lines.
            var options = GridOption.ConvertGridSettingToList(setting, 3);

            Assert.Equal(3, options.Count);
            Assert.Equal("1", options[0].RowStartValue);
            Assert.Equal("A", options[0].ColumnStartValue);
            Assert.Equal(Color.Lime.ToArgb(), options[1].LineColor.ToArgb());
            Assert.Equal("I, O", options[1].RowLabelsToExclude);
            Assert.Equal(1, options[1].Region.TopOffset);
            // Each option gets its own Region object, so editing one page's region leaves the
            // other pages alone.
            Assert.NotSame(options[0].Region, options[1].Region);
            Assert.Equal(5, options[2].Region.TopOffset);
            Assert.Equal(2, options[2].Region.markupIndex);
            // A setting with no regions still yields an option, whose region has markupIndex -1,
            // while a page count of 0 yields an empty list.
            Assert.Equal(-1, GridOption.ConvertGridSetting(new GridSetting(), 0).Region.markupIndex);
            Assert.Empty(GridOption.ConvertGridSettingToList(setting, 0));
        }

        [Fact]
        public void Defaults_AndWiseCopies()
        {
            var option = GridOption.CreateDefault();
            option.ColLabelsToExclude = "7";
            Assert.False(option.Enabled);
            Assert.Equal(GridRowCountDirection.BottomToTop, option.RowDirection);

            // CreateWiseCopy(n) returns n copies that carry the excluded labels and the colours,
            // each with its own Region, and it returns null for 0.
            var copies = option.CreateWiseCopy(2);
            Assert.Equal(2, copies.Count);
            Assert.Equal("7", copies[1].ColLabelsToExclude);
            Assert.Equal(Color.Blue.ToArgb(), copies[1].LabelColor.ToArgb());
            Assert.NotSame(option.Region, copies[0].Region);
            Assert.Null(option.CreateWiseCopy(0));

            var setting = GridSetting.CreateDefault();
            setting.Enabled = true;
            setting.Regions.Add(new GridRegion(1, 1, 1, 1, 1));
            // GridSetting's CreateWiseCopy keeps the grid size (6 columns by default) but drops
            // the regions and resets Enabled to false.
            var copy = setting.CreateWiseCopy();
            Assert.Empty(copy.Regions);
            Assert.False(copy.Enabled);
            Assert.Equal(6, copy.ColumnCount);
        }

        [Fact]
        public void ParseExclusion_SplitsOnCommasAndWhiteSpace()
        {
            // Commas, spaces and tabs all split the list and empty entries are dropped. A null
            // list gives null, and GridOption's parser gives an empty result for a list made only
            // of separators.
            Assert.Equal(new[] { "A", "B", "C" }, GridSetting.ParseExclusion(" A, B \tC,,"));
            Assert.Equal(new[] { "1", "12" }, GridOption.ParseExclusion("1,12"));
            Assert.Empty(GridOption.ParseExclusion(" , "));
            Assert.Null(GridSetting.ParseExclusion(null));
        }

        [Fact]
        public void GridSetting_XmlRoundTripKeepsColors()
        {
            var serializer = new XmlSerializer(typeof(GridSetting));
            var writer = new StringWriter();
            serializer.Serialize(writer, GridSetting.CreateDefault());
            var read = (GridSetting)serializer.Deserialize(new StringReader(writer.ToString()));
            // LabelColor round-trips as a Color, while lineColor is read back as its ARGB integer.
            Assert.Equal(Color.Blue.ToArgb(), read.LabelColor.ToArgb());
            Assert.Equal(Color.Lime.ToArgb(), read.lineColor);
            Assert.Equal(4, read.RowCount);
        }
    }
}
