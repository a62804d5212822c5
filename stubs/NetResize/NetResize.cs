// Stand-in for Softgroup.NetResize (NetResize component and License): written from this program's calls only.
// It scales the controls on ParentControl in proportion to the form. Just before the form's size first changes
// (the layout at the saved window size, or a user's resize), each control's bounds and font size are remembered
// against the form's client size at that moment (its design size). On every resize, and once when the form is
// first shown, each control gets design bounds x (client size / design size) and font size x the smaller ratio,
// unless a BeforeControlResize handler clears the flags; then AfterFormResize is raised (once the window exists).
// Every level is scaled by the same ratios from its own design bounds, so nested controls stay in proportion.
// Docked controls, tab pages and split panels are left to the layout engine (their children are still scaled).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Softgroup.NetResize
{
    /// <summary>Licence details the program sets at start; they are only kept.</summary>
    public static class License
    {
        public static string LicenseName { get; set; }
        public static string LicenseUser { get; set; }
        public static string LicenseKey { get; set; }
    }

    public delegate void BeforeControlResizeEventHandler(Control oControl, ref bool bCtrlResize, ref bool bFontResize);

    public class NetResize : Component, ISupportInitialize
    {
        private Control _parent;
        private Size _laidOut, _design;
        private Dictionary<Control, Design> _controls;
        private float _rf = 1;
        private bool _shown;

        // A control's bounds and font size at the design size; Font is the font it had then, Set the one given last.
        private class Design { public Rectangle Bounds; public float Size; public Font Font, Set; }

        public NetResize() { }

        public NetResize(IContainer container) { container?.Add(this); }

        public event BeforeControlResizeEventHandler BeforeControlResize;
        public event EventHandler AfterFormResize;

        /// <summary>When set, scaled DataGridViews refit their rows (DataGridViewAutoResizeRows) after a resize.</summary>
        public bool DataGridViewAutoResize { get; set; }
        public DataGridViewAutoSizeRowsMode DataGridViewAutoResizeRows { get; set; }
        public bool OriginalMinimumSize { get; set; }

        public Control ParentControl
        {
            get { return _parent; }
            set
            {
                _parent = value;
                _parent.Layout += Parent_Layout;
                _parent.Resize += (s, e) => Rescale();
                _parent.VisibleChanged += (s, e) =>
                {
                    if (_shown || !_parent.Visible || !_parent.IsHandleCreated) return;
                    _shown = true;
                    Rescale();
                };
            }
        }

        public void BeginInit() { }
        public void EndInit() { }

        // Layout is raised before the layout engine moves anything, so the controls still sit where the last
        // layout (at _laidOut) put them. Layouts while the designer code runs are suspended and raise nothing.
        private void Parent_Layout(object sender, LayoutEventArgs e)
        {
            if (_controls == null && e.AffectedProperty == "Bounds" && !_laidOut.IsEmpty && _parent.ClientSize != _laidOut)
            {
                _design = _laidOut;
                _controls = new Dictionary<Control, Design>();
                Remember(_parent);
            }
            _laidOut = _parent.ClientSize;
        }

        private void Remember(Control parent)
        {
            foreach (Control c in parent.Controls)
            {
                _controls[c] = new Design { Bounds = c.Bounds, Size = c.Font.Size, Font = c.Font };
                Remember(c);
            }
        }

        private void Rescale()
        {
            Size now = _parent.ClientSize;
            if (_controls != null && now.Width > 0 && now.Height > 0)
            {
                float rx = (float)now.Width / _design.Width, ry = (float)now.Height / _design.Height;
                Scale(_parent, rx, ry, Math.Min(rx, ry));
                _rf = Math.Min(rx, ry);
            }
            if (_parent.IsHandleCreated) AfterFormResize?.Invoke(this, EventArgs.Empty);
        }

        private void Scale(Control parent, float rx, float ry, float rf)
        {
            foreach (Control c in parent.Controls)
            {
                bool ctrlResize = true, fontResize = true;
                BeforeControlResize?.Invoke(c, ref ctrlResize, ref fontResize);
                Design d;
                if (_controls.TryGetValue(c, out d))
                {
                    Rectangle b = d.Bounds;
                    if (ctrlResize && c.Dock == DockStyle.None && !(c is TabPage) && !(c is SplitterPanel))
                    {
                        int x = (int)Math.Round(b.Left * rx), y = (int)Math.Round(b.Top * ry);
                        c.SetBounds(x, y, (int)Math.Round(b.Right * rx) - x, (int)Math.Round(b.Bottom * ry) - y);
                    }
                    // A font the program set itself (not the design one, one inherited, or ours) is kept as it
                    // is now and scales from here on. A container's font is left alone: with AutoScaleMode.Font
                    // it would rescale its children again.
                    Font f = c.Font;
                    if (f != d.Set && (d.Set != null || (f != d.Font && (c.Parent == null || f != c.Parent.Font))))
                        d.Size = f.Size / (d.Set == null ? 1 : _rf);
                    float size = fontResize ? d.Size * rf : d.Size;
                    if (!(c is ContainerControl) && f.Size != size)
                        c.Font = d.Set = new Font(f.FontFamily, size, f.Style, f.Unit);
                    DataGridView grid = c as DataGridView;
                    if (grid != null && DataGridViewAutoResize && DataGridViewAutoResizeRows != DataGridViewAutoSizeRowsMode.None)
                        grid.AutoResizeRows(DataGridViewAutoResizeRows);
                }
                Scale(c, rx, ry, rf);
            }
        }
    }
}
