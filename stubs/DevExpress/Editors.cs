// Stand-in for DevExpress.XtraEditors (not served): text, spin and check editors, buttons, labels and
// group boxes as plain WinForms controls, with the Properties objects and events 006_TrainableOCR uses.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, Numeric, DateTime, RegEx, Simple, Regular }

    public class MaskProperties
    {
        public string EditMask { get; set; } = "";
        public MaskType MaskType { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum CheckStyles { Standard, Radio }
    public enum EditValueChangedFiringMode { Default, Buffered }

    public class EditorButton { }

    public delegate void InvalidValueExceptionEventHandler(object sender, InvalidValueExceptionEventArgs e);

    public class InvalidValueExceptionEventArgs : EventArgs
    {
        public InvalidValueExceptionEventArgs(string errorText, object value) { ErrorText = errorText; Value = value; }
        public string ErrorText { get; set; }
        public object Value { get; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public enum ScrollThumbStyle { Rectangle, ArrowDownRight }

    public class TextOptions { public HorzAlignment HAlignment { get; set; } }
    public class AppearanceOptions { public bool UseTextOptions { get; set; } public bool UseFont { get; set; } }

    public class AppearanceObject
    {
        public TextOptions TextOptions { get; } = new TextOptions();
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public Font Font { get; set; }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
    }

    /// <summary>Settings of an editor; in a bar item it also makes the control that edits the value.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public bool AutoHeight { get; set; } = true;
        public BorderStyles BorderStyle { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public event EventHandler EditValueChanged;

        internal void RaiseEditValueChanged(object editor) { EditValueChanged?.Invoke(editor, EventArgs.Empty); }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        /// <summary>
        /// Mask is stored only: typed text is not checked against EditMask or MaskType here, while
        /// DevExpress restricts input to the mask.
        /// </summary>
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
    }

    public class RepositoryItemSpinEdit : RepositoryItemTextEdit
    {
        public System.Collections.Generic.List<EditorButton> Buttons { get; } = new System.Collections.Generic.List<EditorButton>();
        /// <summary>
        /// Buffered firing is ignored, so EditValueChanged is raised at every text change;
        /// DevExpress delays it until typing pauses.
        /// </summary>
        public EditValueChangedFiringMode EditValueChangedFiringMode { get; set; }
        /// <summary>
        /// MinValue and MaxValue are not enforced and no spin buttons are drawn here, where
        /// DevExpress keeps the value in range and offers up and down buttons.
        /// </summary>
        public decimal MaxValue { get; set; }
        public decimal MinValue { get; set; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        internal CheckEdit Owner;
        private string caption = "";
        public string Caption { get { return caption; } set { caption = value; if (Owner != null) Owner.Text = value; } }
        public CheckStyles CheckStyle { get; set; }
        public int RadioGroupIndex { get; set; } = -1;
    }

    /// <summary>The zoom track bar of the status bar: positions 0 to 10.</summary>
    public class RepositoryItemZoomTrackBar : RepositoryItem
    {
        public int Middle { get; set; }
        public int Minimum { get; set; } = 0;
        public int Maximum { get; set; } = 10;
        public ScrollThumbStyle ScrollThumbStyle { get; set; }
    }
}

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }

    public class XtraUserControl : UserControl { }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; }
        public object StyleController { get; set; }
    }

    public class SimpleButton : Button
    {
        private readonly ToolTip tip = new ToolTip();
        private string toolTip = "";
        public bool AllowFocus { get { return GetStyle(ControlStyles.Selectable); } set { SetStyle(ControlStyles.Selectable, value); } }
        public new ImageLocation ImageLocation { get; set; }
        public object StyleController { get; set; }
        public string ToolTip { get { return toolTip; } set { toolTip = value; tip.SetToolTip(this, value); } }
    }

    /// <summary>A text box whose EditValueChanged follows its text; a cancelled validation raises InvalidValue and shows its ErrorText.</summary>
    public class TextEdit : TextBox
    {
        private readonly ErrorProvider errors = new ErrorProvider();
        private RepositoryItemTextEdit properties;

        public event EventHandler EditValueChanged;
        public event InvalidValueExceptionEventHandler InvalidValue;

        public RepositoryItemTextEdit Properties => properties ?? (properties = CreateProperties());
        protected virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit();

        public object MenuManager { get; set; }
        public object StyleController { get; set; }
        private string errorText = "";

        public string ErrorText
        {
            get { return errorText; }
            set
            {
                errorText = value ?? "";
                if (errorText.Length == 0) errors.Clear();
                else errors.SetError(this, errorText);
            }
        }

        public virtual object EditValue { get { return Text; } set { Text = Convert.ToString(value); } }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnValidating(CancelEventArgs e)
        {
            base.OnValidating(e);
            if (e.Cancel)
            {
                var args = new InvalidValueExceptionEventArgs("Invalid value", EditValue);
                InvalidValue?.Invoke(this, args);
                ErrorText = args.ErrorText;
            }
            else
            {
                ErrorText = "";
            }
        }
    }

    public class SpinEdit : TextEdit
    {
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemSpinEdit();

        public override object EditValue
        {
            get { decimal d; return decimal.TryParse(Text, out d) ? d : 0m; }
            set { Text = Convert.ToString(value); }
        }
    }

    /// <summary>A check box; check edits that share a RadioGroupIndex in one parent act as radio buttons.</summary>
    public class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit { Owner = this }; }

        public RepositoryItemCheckEdit Properties { get; }

        protected override void OnCheckedChanged(EventArgs e)
        {
            if (Checked && Properties.RadioGroupIndex >= 0 && Parent != null)
            {
                foreach (Control c in Parent.Controls)
                {
                    var other = c as CheckEdit;
                    if (other != null && other != this && other.Properties.RadioGroupIndex == Properties.RadioGroupIndex)
                        other.Checked = false;
                }
            }
            base.OnCheckedChanged(e);
        }
    }
}
