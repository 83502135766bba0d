// Stand-in for DevExpress.XtraBars and XtraBars.Ribbon (not served): the ribbon's pages, groups and items
// become a tool strip of real buttons (one per item link, groups apart), the status bar a status strip,
// popup menus context menus; clicking a button raises the item's ItemClick, as the program expects.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarItemLinkAlignment { Default, Left, Right }
    public enum BarButtonStyle { Default, Check, DropDown, CheckDropDown }
    public enum MenuDrawMode { Default, SmallImagesText, LargeImagesText, LargeImagesTextDescription }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }

    /// <summary>A place where an item is shown; its tool strip item follows the item's caption and state.</summary>
    public class BarItemLink
    {
        internal BarItemLink(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; }
        public bool BeginGroup { get; }
    }

    public class BarEditItemLink : BarItemLink
    {
        internal BarEditItemLink(BarEditItem item) : base(item, false) { }

        /// <summary>Commits the editor's value to the bar item (raising its EditValueChanged).</summary>
        public void PostEditor()
        {
            var item = (BarEditItem)Item;
            if (item.Editor != null) item.EditValue = item.Editor.Value;
        }
    }

    public class BarItemLinkCollection : List<BarItemLink>
    {
        public BarItemLink Add(BarItem item) { return Add(item, false); }
        public BarItemLink Add(BarItem item, bool beginGroup)
        {
            var link = new BarItemLink(item, beginGroup);
            base.Add(link);
            return link;
        }
    }

    public class BarItem : Component
    {
        private readonly List<ToolStripItem> views = new List<ToolStripItem>();
        private string caption = "";
        private bool enabled = true;

        public event ItemClickEventHandler ItemClick;

        public string Caption { get { return caption; } set { caption = value ?? ""; foreach (var v in views) UpdateView(v); } }
        public bool Enabled { get { return enabled; } set { enabled = value; foreach (var v in views) v.Enabled = value; } }
        public int Id { get; set; }
        public string Name { get; set; }
        /// <summary>
        /// ImageIndex and LargeImageIndex are kept, but no image reaches the buttons, which show
        /// only caption text. DevExpress, by contrast, draws the item's image from the ribbon's
        /// image collections.
        /// </summary>
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
        public string Hint { get; set; }
        public string Description { get; set; }
        public object Tag { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public Ribbon.RibbonItemStyles RibbonStyle { get; set; }

        /// <summary>Raises ItemClick as a click on the item's button does.</summary>
        public void PerformClick() { ItemClick?.Invoke(this, new ItemClickEventArgs(this, null)); }

        internal virtual IEnumerable<ToolStripItem> CreateViews()
        {
            var view = new ToolStripButton();
            view.Click += (s, e) => PerformClick();
            yield return Track(view);
        }

        internal ToolStripItem Track(ToolStripItem view)
        {
            views.Add(view);
            view.Enabled = enabled;
            // The tooltip and alignment are read once, when the view is made, so Hint, Description
            // or Alignment set later do not reach existing buttons; DevExpress updates an item
            // that is already shown. Only Caption and Enabled are pushed to every view here.
            view.ToolTipText = Hint ?? Description;
            view.Alignment = Alignment == BarItemLinkAlignment.Right ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
            UpdateView(view);
            return view;
        }

        internal virtual void UpdateView(ToolStripItem view) { if (!(view is ToolStripControlHost)) view.Text = caption; }
    }

    public class BarButtonItem : BarItem
    {
        public bool ActAsDropDown { get; set; }
        /// <summary>
        /// ButtonStyle is stored only: a Check style gives a plain button with no down state here,
        /// where DevExpress toggles the button's down state on each click.
        /// </summary>
        public BarButtonStyle ButtonStyle { get; set; }
        public PopupMenu DropDownControl { get; set; }

        internal override IEnumerable<ToolStripItem> CreateViews()
        {
            if (DropDownControl == null) return base.CreateViews();
            var view = new ToolStripDropDownButton();
            view.DropDown = DropDownControl.CreateMenu();
            return new[] { Track(view) };
        }
    }

    /// <summary>A row of buttons: its links are shown in its place.</summary>
    public class BarButtonGroup : BarItem
    {
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();

        internal override IEnumerable<ToolStripItem> CreateViews()
        {
            var all = new List<ToolStripItem>();
            foreach (BarItemLink link in ItemLinks) all.AddRange(link.Item.CreateViews());
            return all;
        }
    }

    /// <summary>An editor in a bar: a text box, or a track bar for a zoom track bar repository item.</summary>
    public class BarEditItem : BarItem
    {
        private object editValue;
        internal IValueEditor Editor;

        public event EventHandler EditValueChanged;

        public bool CanOpenEdit { get; set; } = true;
        public HorzAlignment CaptionAlignment { get; set; }
        public RepositoryItem Edit { get; set; }
        public int Width { get; set; } = 60;
        internal Ribbon.RibbonControl Ribbon;

        public object EditValue
        {
            get { return editValue; }
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                Editor?.Show(value);
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        internal override IEnumerable<ToolStripItem> CreateViews()
        {
            var label = Track(new ToolStripLabel());
            ToolStripControlHost host;
            if (Edit is RepositoryItemZoomTrackBar)
            {
                var zoom = (RepositoryItemZoomTrackBar)Edit;
                var bar = new TrackBarEditor { Minimum = zoom.Minimum, Maximum = zoom.Maximum, TickStyle = TickStyle.None, AutoSize = false, Width = Width, Height = 22 };
                bar.ValueChanged += (s, e) => OnEditorChanged(bar);
                Editor = bar;
                host = new ToolStripControlHost(bar);
            }
            else
            {
                var box = new TextBoxEditor { Width = Width, ReadOnly = !CanOpenEdit };
                box.TextChanged += (s, e) => OnEditorChanged(box);
                Editor = box;
                host = new ToolStripControlHost(box);
            }
            Editor.Show(editValue);
            Track(host);
            // The caption stands after the editor when it is aligned far (as "/ 3" after the page number).
            return CaptionAlignment == HorzAlignment.Far ? new[] { (ToolStripItem)host, label } : new[] { label, host };
        }

        private void OnEditorChanged(IValueEditor editor)
        {
            if (editor.Showing) return;
            if (Ribbon != null) Ribbon.Manager.ActiveEditItemLink = new BarEditItemLink(this);
            if (Edit != null) Edit.RaiseEditValueChanged(editor);
            else EditValue = editor.Value;
        }

        internal interface IValueEditor { object Value { get; } bool Showing { get; } void Show(object value); }

        private class TrackBarEditor : TrackBar, IValueEditor
        {
            public bool Showing { get; private set; }
            object IValueEditor.Value => Value;
            public void Show(object value)
            {
                Showing = true;
                try { int v; if (value != null && int.TryParse(value.ToString(), out v)) Value = Math.Max(Minimum, Math.Min(Maximum, v)); }
                finally { Showing = false; }
            }
        }

        private class TextBoxEditor : TextBox, IValueEditor
        {
            public bool Showing { get; private set; }
            object IValueEditor.Value => Text;
            public void Show(object value)
            {
                Showing = true;
                try { Text = Convert.ToString(value); }
                finally { Showing = false; }
            }
        }
    }

    public class BarItemCollection : List<BarItem> { }

    /// <summary>A context menu of item links.</summary>
    public class PopupMenu : Component, ISupportInitialize
    {
        private ContextMenuStrip menu;

        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }

        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public string Name { get; set; }
        public Ribbon.RibbonControl Ribbon { get; set; }

        internal ContextMenuStrip CreateMenu()
        {
            var strip = new ContextMenuStrip();
            foreach (BarItemLink link in ItemLinks)
            {
                if (link.BeginGroup && strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator());
                strip.Items.AddRange(new List<ToolStripItem>(link.Item.CreateViews()).ToArray());
            }
            return strip;
        }

        public void ShowPopup(Point screenPoint)
        {
            // The menu is built at the first ShowPopup and then reused, so item links added later
            // never appear; DevExpress shows the links that are current at each popup.
            if (menu == null) menu = CreateMenu();
            menu.Show(screenPoint);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraBars.Ribbon
{
    [Flags]
    public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }

    public class RibbonBarManager
    {
        public BarEditItemLink ActiveEditItemLink { get; internal set; }
    }

    /// <summary>A form with a ribbon and a status bar; a control docked to fill is laid out last, inside the bars and panels.</summary>
    public class RibbonForm : Form
    {
        public RibbonControl Ribbon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            e.Control.DockChanged += (s, a) => { var c = (Control)s; if (c.Dock == DockStyle.Fill && c.Parent == this) c.BringToFront(); };
            if (e.Control.Dock == DockStyle.Fill) e.Control.BringToFront();
        }
    }

    public class RibbonPage : Component
    {
        public List<RibbonPageGroup> Groups { get; } = new List<RibbonPageGroup>();
        public string Name { get; set; }
        public string Text { get; set; }
    }

    public class RibbonPageGroup : Component
    {
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public string Name { get; set; }
        public string Text { get; set; }
        public bool ShowCaptionButton { get; set; }
    }

    public class ApplicationMenu : PopupMenu
    {
        public ApplicationMenu() { }
        public ApplicationMenu(IContainer container) : base(container) { }
        public MenuDrawMode MenuDrawMode { get; set; }
    }

    /// <summary>The ribbon as a tool strip: the application menu, then the item links of each page, groups set apart.</summary>
    public class RibbonControl : ToolStrip, ISupportInitialize
    {
        public RibbonControl() { Dock = DockStyle.Top; GripStyle = ToolStripGripStyle.Hidden; LayoutStyle = ToolStripLayoutStyle.Flow; }

        public ApplicationMenu ApplicationButtonDropDownControl { get; set; }
        public Image ApplicationIcon { get; set; }
        public BarItem ExpandCollapseItem { get; } = new BarItem();
        public new ImageCollection Images { get; set; }
        public ImageCollection LargeImages { get; set; }
        public new BarItemCollection Items { get; } = new BarItemCollection();
        public int MaxItemId { get; set; }
        public List<RibbonPage> Pages { get; } = new List<RibbonPage>();
        public List<RepositoryItem> RepositoryItems { get; } = new List<RepositoryItem>();
        public RibbonStatusBar StatusBar { get; set; }
        public RibbonBarManager Manager { get; } = new RibbonBarManager();

        public void BeginInit() { }

        /// <summary>
        /// Items reach the strip only here, once, so links added to pages or groups after EndInit
        /// are not shown; DevExpress shows them in the ribbon as they are added.
        /// </summary>
        public void EndInit()
        {
            foreach (BarItem item in Items) if (item is BarEditItem) ((BarEditItem)item).Ribbon = this;
            // The application menu becomes a drop-down button captioned File rather than
            // DevExpress's application button, and ApplicationIcon is not used.
            if (ApplicationButtonDropDownControl != null)
                base.Items.Add(new ToolStripDropDownButton("File") { DropDown = ApplicationButtonDropDownControl.CreateMenu() });
            // All pages are laid out on one strip, with no tabs and no page or group captions;
            // DevExpress shows one page at a time under its tab and names each group.
            foreach (RibbonPage page in Pages)
                foreach (RibbonPageGroup group in page.Groups)
                {
                    base.Items.Add(new ToolStripSeparator());
                    foreach (BarItemLink link in group.ItemLinks)
                    {
                        if (link.BeginGroup) base.Items.Add(new ToolStripSeparator());
                        base.Items.AddRange(new List<ToolStripItem>(link.Item.CreateViews()).ToArray());
                    }
                }
            StatusBar?.Build();
        }
    }

    public class RibbonStatusBar : StatusStrip
    {
        public RibbonStatusBar() { Dock = DockStyle.Bottom; }

        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public RibbonControl Ribbon { get; set; }

        internal void Build()
        {
            Items.Clear();
            foreach (BarItemLink link in ItemLinks)
            {
                if (link.Item is BarEditItem) ((BarEditItem)link.Item).Ribbon = Ribbon;
                Items.AddRange(new List<ToolStripItem>(link.Item.CreateViews()).ToArray());
            }
        }
    }
}
