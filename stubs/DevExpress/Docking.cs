// Stand-in for DevExpress.XtraBars.Docking (not served): dock panels as captioned panels docked to the
// form's side; a floating panel opens in its own small window when shown.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }
    public enum DockVisibility { Visible, Hidden, AutoHide }

    public delegate void StartSizingEventHandler(object sender, StartSizingEventArgs e);

    public class StartSizingEventArgs : CancelEventArgs
    {
        public StartSizingEventArgs(DockPanel panel) { Panel = panel; }
        public DockPanel Panel { get; }
    }

    public class DockPanelOptions
    {
        /// <summary>
        /// None of these options is read here: whatever is set, panels cannot be dragged, docked
        /// elsewhere or floated by double-click, and they show no caption buttons. DevExpress
        /// honours each option.
        /// </summary>
        public bool AllowDockAsTabbedDocument { get; set; } = true;
        public bool AllowDockBottom { get; set; } = true;
        public bool AllowDockFill { get; set; } = true;
        public bool AllowDockLeft { get; set; } = true;
        public bool AllowDockRight { get; set; } = true;
        public bool AllowDockTop { get; set; } = true;
        public bool AllowFloating { get; set; } = true;
        public bool FloatOnDblClick { get; set; } = true;
        public bool ShowAutoHideButton { get; set; } = true;
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowMaximizeButton { get; set; } = true;
    }

    /// <summary>The panel's contents: fills the panel below its caption.</summary>
    public class ControlContainer : Panel
    {
        public ControlContainer() { Dock = DockStyle.Fill; }
    }

    public class DockPanel : Panel
    {
        private DockingStyle dock = DockingStyle.Float;
        private Form floatForm;

        public DockPanel() { Padding = new Padding(0, 20, 0, 0); }

        public new DockingStyle Dock
        {
            get { return dock; }
            set
            {
                dock = value;
                switch (value)
                {
                    case DockingStyle.Top: base.Dock = DockStyle.Top; break;
                    case DockingStyle.Bottom: base.Dock = DockStyle.Bottom; break;
                    case DockingStyle.Left: base.Dock = DockStyle.Left; break;
                    case DockingStyle.Right: base.Dock = DockStyle.Right; break;
                    case DockingStyle.Fill: base.Dock = DockStyle.Fill; break;
                    default: base.Dock = DockStyle.None; break;
                }
            }
        }

        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public Guid ID { get; set; }
        public DockPanelOptions Options { get; } = new DockPanelOptions();
        public Size OriginalSize { get; set; }
        public int SavedIndex { get; set; }
        /// <summary>
        /// AutoHide shows the panel as Visible does, and the getter never gives AutoHide;
        /// DevExpress collapses an auto-hide panel to a tab at the form's edge.
        /// </summary>
        public DockVisibility Visibility { get { return Visible ? DockVisibility.Visible : DockVisibility.Hidden; } set { Visible = value != DockVisibility.Hidden; } }
        internal DockManager Manager;

        public override string Text { get { return base.Text; } set { base.Text = value; Invalidate(); } }

        /// <summary>Shows the panel; a floating panel gets its own window owned by the manager's form.</summary>
        public new void Show()
        {
            Visible = true;
            if (dock != DockingStyle.Float || Parent != null && !(Parent is Form && Parent == floatForm)) return;
            if (floatForm == null || floatForm.IsDisposed)
            {
                floatForm = new Form { Text = Text, FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual, Location = FloatLocation, ClientSize = FloatSize };
                base.Dock = DockStyle.Fill;
                floatForm.Controls.Add(this);
                // Closing the float window only hides it, so the panel's Visible, and with it
                // Visibility, stays true; in DevExpress, closing a panel sets its Visibility to
                // Hidden.
                floatForm.FormClosing += (s, e) => { if (e.CloseReason == CloseReason.UserClosing) { e.Cancel = true; floatForm.Hide(); } };
            }
            if (Manager?.Form != null && floatForm.Owner == null) floatForm.Owner = Manager.Form;
            floatForm.Show();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Text, Font, new Rectangle(4, 2, Width - 8, 18), ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
        }
    }

    /// <summary>Holds the panels; panels are never resized by hand here, so StartSizing is not raised.</summary>
    public class DockManager : Component, ISupportInitialize
    {
        public DockManager() { HiddenPanels = new PanelList(this); RootPanels = new PanelList(this); }
        public DockManager(IContainer container) : this() { container?.Add(this); }

        public Form Form { get; set; }
        public PanelList HiddenPanels { get; }
        public PanelList RootPanels { get; }
        public List<string> TopZIndexControls { get; } = new List<string>();
        public event StartSizingEventHandler StartSizing;

        public class PanelList : List<DockPanel>
        {
            private readonly DockManager owner;
            internal PanelList(DockManager owner) { this.owner = owner; }
            public new void AddRange(IEnumerable<DockPanel> panels) { foreach (var p in panels) { p.Manager = owner; Add(p); } }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
