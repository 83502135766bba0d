using System;
using System.Drawing;
using System.Windows.Forms;

namespace BelnoVio.Presentation
{
    /// <summary>
    /// The insert-symbol palette: one button per GD&amp;T symbol; a click hands the symbol on through
    /// InsertCharacterEvent.
    /// </summary>
    public class InsertGDTControl : UserControl
    {
        public delegate void InsertCharacter(object source, EventArgs e, char charToInsert);

        public event InsertCharacter InsertCharacterEvent;

        private const string Symbols = "\u2300\u23E5\u23E4\u2312\u2313\u27C2\u2220\u2AFD\u2316\u25CE\u232D\u2197\u2330\u00B1\u00B0\u24C2\u24C1\u24C8\u24BB\u24C5\u24C9\u24CA\u25A1\u2334\u2335\u21A7";

        private readonly FlowLayoutPanel palette = new FlowLayoutPanel();

        public InsertGDTControl()
        {
            palette.Dock = DockStyle.Fill;
            palette.AutoScroll = true;
            foreach (char symbol in Symbols)
            {
                Button button = new Button();
                button.Text = symbol.ToString();
                button.Tag = symbol;
                button.Size = new Size(32, 32);
                button.Click += (s, e) => InsertCharacterEvent?.Invoke(this, EventArgs.Empty, (char)((Button)s).Tag);
                palette.Controls.Add(button);
            }
            Controls.Add(palette);
        }

        /// <summary>
        /// Shows the symbols in the given font (the font of the value they are inserted into).
        /// </summary>
        public void UpdateGDTStatus(string fontName)
        {
            Font font = new Font(fontName, 12F);
            foreach (Control button in palette.Controls)
            {
                button.Font = font;
            }
        }
    }
}
