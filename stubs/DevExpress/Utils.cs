// Stand-in for DevExpress.Utils, LookAndFeel, UserSkins and Data (not served): image collections,
// alignment enums, the skin calls and the selection event that 006_TrainableOCR uses.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;

namespace DevExpress.Utils
{
    /// <summary>
    /// An ImageStream resource string such as "3,24" converts to a count of 3 and a size of 24, or
    /// a size of 16 when the second part is omitted. Assigning that value fills Images with that
    /// many blank bitmaps of ImageSize, not with stored pictures.
    /// </summary>
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum DefaultBoolean { True, False, Default }
    public enum Locations { Default, Top, Bottom, Left, Right }

    /// <summary>The images of an ImageCollection as a resource holds them; the plain form is "count" or "count,size".</summary>
    [TypeConverter(typeof(ImageCollectionStreamerConverter))]
    public class ImageCollectionStreamer
    {
        public ImageCollectionStreamer(int count, int size) { Count = count; Size = size; }
        public int Count { get; }
        public int Size { get; }
    }

    public class ImageCollectionStreamerConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) => sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (!(value is string s)) return base.ConvertFrom(context, culture, value);
            string[] parts = s.Split(',');
            return new ImageCollectionStreamer(int.Parse(parts[0].Trim(), CultureInfo.InvariantCulture),
                parts.Length > 1 ? int.Parse(parts[1].Trim(), CultureInfo.InvariantCulture) : 16);
        }
    }

    public class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }

        public Size ImageSize { get; set; } = new Size(16, 16);
        public ImageList Images { get; } = new ImageList();

        /// <summary>Fills the collection with blank placeholder images of the streamer's count.</summary>
        public ImageCollectionStreamer ImageStream
        {
            get { return new ImageCollectionStreamer(Images.Count, ImageSize.Width); }
            set
            {
                Images.Clear();
                if (value == null) return;
                for (int i = 0; i < value.Count; i++) Images.Add(new Bitmap(ImageSize.Width, ImageSize.Height));
            }
        }

        public void BeginInit() { }
        public void EndInit() { }

        public class ImageList : List<Image>
        {
            private readonly Dictionary<int, string> keys = new Dictionary<int, string>();
            public void SetKeyName(int index, string name) { if (index >= 0 && index < Count) keys[index] = name; }
        }
    }
}

namespace DevExpress.LookAndFeel
{
    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        public string SkinName { get; private set; } = "DevExpress Style";
        /// <summary>
        /// Only the name is recorded here, whereas the library also repaints the controls that use
        /// the default look and feel in that skin.
        /// </summary>
        public void SetSkinStyle(string skinName) { SkinName = skinName; }
    }
}

namespace DevExpress.UserSkins
{
    public static class BonusSkins
    {
        /// <summary>Nothing to register: the stand-in draws plain WinForms controls.</summary>
        public static void Register() { }
    }
}

namespace DevExpress.Data
{
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
}
