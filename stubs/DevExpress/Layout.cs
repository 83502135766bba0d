// Stand-in for DevExpress.XtraLayout (not served): the layout control is a panel that keeps its controls
// where the designer put them and shows each layout item's text as a label to the left of its control.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraLayout
{
    /// <summary>
    /// Controls keep the positions the designer gave them; LayoutControl.EndInit only adds a label,
    /// TextSize wide plus 8 and ending 4 pixels left of the control, for each LayoutControlItem
    /// directly in Root that has a control and visible text, whereas the library arranges its items
    /// itself.
    /// </summary>
    public enum SizeConstraintsType { Default, SupportHorzAlignment, Custom }

    public class OptionsCustomizationForm { public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; } }

    public class BaseLayoutItem : Component, ISupportInitialize
    {
        public string CustomizationFormText { get; set; }
        public Point Location { get; set; }
        public string Name { get; set; }
        public Size Size { get; set; }
        public virtual string Text { get; set; }
        public bool TextVisible { get; set; } = true;
        public Size TextSize { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        private string text;
        internal Label Label;

        public Control Control { get; set; }
        public Locations TextLocation { get; set; }
        public int TextToControlDistance { get; set; }
        public override string Text { get { return text; } set { text = value; if (Label != null) Label.Text = value; } }
    }

    public class EmptySpaceItem : BaseLayoutItem
    {
        public bool AllowHotTrack { get; set; }
        public Size MaxSize { get; set; }
        public Size MinSize { get; set; }
        public SizeConstraintsType SizeConstraintsType { get; set; }
    }

    public class LayoutControlGroup : BaseLayoutItem
    {
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        public bool GroupBordersVisible { get; set; } = true;
        public List<BaseLayoutItem> Items { get; } = new List<BaseLayoutItem>();
    }

    public class LayoutControl : Panel, ISupportInitialize
    {
        public LayoutControlGroup Root { get; set; }
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();

        public void BeginInit() { }

        /// <summary>Adds the caption label of each visible-text item beside its control.</summary>
        public void EndInit()
        {
            if (Root == null) return;
            foreach (BaseLayoutItem baseItem in Root.Items)
            {
                var item = baseItem as LayoutControlItem;
                if (item == null || item.Control == null || !item.TextVisible || item.Label != null) continue;
                item.Label = new Label { Text = item.Text, AutoSize = false, Location = new Point(Math.Max(0, item.Control.Left - item.TextSize.Width - 12), item.Control.Top + 3), Size = new Size(item.TextSize.Width + 8, 16) };
                Controls.Add(item.Label);
            }
        }
    }
}
