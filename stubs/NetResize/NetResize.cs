// Stand-in for Softgroup.NetResize (NetResize component and License): written from this program's calls only.
// It raises the resize events the forms handle; it does not rescale controls or fonts.
using System;
using System.ComponentModel;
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

    /// <summary>
    /// Watches ParentControl. When it is resized (once its window exists) it raises
    /// BeforeControlResize for each control on it, then AfterFormResize.
    /// </summary>
    public class NetResize : Component, ISupportInitialize
    {
        private Control _parent;

        public NetResize() { }

        public NetResize(IContainer container) { container?.Add(this); }

        public event BeforeControlResizeEventHandler BeforeControlResize;
        public event EventHandler AfterFormResize;

        public bool DataGridViewAutoResize { get; set; }
        public DataGridViewAutoSizeRowsMode DataGridViewAutoResizeRows { get; set; }
        public bool OriginalMinimumSize { get; set; }

        public Control ParentControl
        {
            get { return _parent; }
            set
            {
                if (_parent != null) _parent.Resize -= Parent_Resize;
                _parent = value;
                if (_parent != null) _parent.Resize += Parent_Resize;
            }
        }

        public void BeginInit() { }
        public void EndInit() { }

        private void Parent_Resize(object sender, EventArgs e)
        {
            // Sizes set while the form is still being built are not reported.
            if (!_parent.IsHandleCreated) return;
            RaiseBefore(_parent.Controls);
            AfterFormResize?.Invoke(this, EventArgs.Empty);
        }

        private void RaiseBefore(Control.ControlCollection controls)
        {
            foreach (Control c in controls)
            {
                bool ctrlResize = true, fontResize = true;
                BeforeControlResize?.Invoke(c, ref ctrlResize, ref fontResize);
                RaiseBefore(c.Controls);
            }
        }
    }
}
