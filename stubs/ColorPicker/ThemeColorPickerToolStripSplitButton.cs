// Stand-in for ExHtmlEditor.ColorPicker (ThemeColorPickerToolStripSplitButton): written from this program's calls only.
// A tool strip split button holding a Color; clicking it lets the user pick one in a ColorDialog.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ExHtmlEditor.ColorPicker
{
    public class ThemeColorPickerToolStripSplitButton : ToolStripSplitButton
    {
        private Color _color = Color.Black;

        public Color Color
        {
            get { return _color; }
            set { _color = value; Invalidate(); }
        }

        public int ImageWidth { get; set; }
        public int ImageHeight { get; set; }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            using (var dialog = new ColorDialog { Color = _color })
            {
                if (dialog.ShowDialog() == DialogResult.OK) Color = dialog.Color;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // A bar under the image shows the chosen colour.
            Rectangle button = ButtonBounds;
            using (var brush = new SolidBrush(_color))
                e.Graphics.FillRectangle(brush, button.X + 3, button.Bottom - 5, button.Width - 6, 3);
        }
    }
}
