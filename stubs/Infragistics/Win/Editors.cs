// Stand-in for the Infragistics WinForms editors (formatted text, combo, font name, message box manager): written from this program's calls only.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinScrollBar
{
    public enum ScrollBarDisplayStyle { Default, Never }
}

namespace Infragistics.Win.FormattedLinkLabel
{
    using Infragistics.Win.UltraWinScrollBar;

    public enum FormattedTextMenuItems { None }

    /// <summary>Caret and selection of the editor's text.</summary>
    public class EditInfo
    {
        readonly TextBox _box;
        internal EditInfo(TextBox box) { _box = box; }
        public int SelectionStart { get => _box.SelectionStart; set => _box.SelectionStart = value; }
        public int SelectionLength { get => _box.SelectionLength; set => _box.SelectionLength = value; }
        public void SelectAll() => _box.SelectAll();

        /// <summary>The caret index (0..Text.Length) nearest to a client point.</summary>
        public int GetCaretPositionFromMouseLocation(Point location)
        {
            int i = _box.GetCharIndexFromPosition(location), n = _box.TextLength;
            if (n > 0 && i == n - 1 && location.X > _box.GetPositionFromCharIndex(i).X + TextRenderer.MeasureText(_box.Text.Substring(i), _box.Font).Width / 2) i = n;
            return i;
        }
    }

    /// <summary>A one-line text editor whose colours and font follow its Appearance.</summary>
    public class UltraFormattedTextEditor : TextBox
    {
        AppearanceBase _appearance;

        public UltraFormattedTextEditor()
        {
            AutoSize = false;
            EditInfo = new EditInfo(this);
            Appearance = new Appearance();
        }

        public EditInfo EditInfo { get; }
        public AppearanceBase Appearance
        {
            get => _appearance;
            set { _appearance = value ?? new Appearance(); _appearance.Changed += ApplyAppearance; ApplyAppearance(); }
        }
        /// <summary>
        /// Value is the plain text of the box; no markup is parsed or rendered, unlike the
        /// Infragistics editor, which shows its value as formatted text.
        /// </summary>
        public object Value { get => Text; set => Text = value?.ToString() ?? ""; }
        public new UIElementBorderStyle BorderStyle
        {
            get => base.BorderStyle == System.Windows.Forms.BorderStyle.None ? UIElementBorderStyle.None : UIElementBorderStyle.Solid;
            set => base.BorderStyle = value == UIElementBorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
        }
        /// <summary>
        /// Padding and the four properties below are only stored and change nothing on screen;
        /// WrapText in particular leaves the box on one line.
        /// </summary>
        public new Size Padding { get; set; }
        public FormattedTextMenuItems ContextMenuItems { get; set; }
        public ScrollBarDisplayStyle ScrollBarDisplayStyle { get; set; }
        public TextRenderingMode TextRenderingMode { get; set; }
        public bool WrapText { get; set; }

        void ApplyAppearance()
        {
            var a = _appearance;
            ForeColor = a.ForeColor.IsEmpty ? SystemColors.WindowText : a.ForeColor;
            BackColor = a.BackColor.IsEmpty || a.BackColor.A < 255 ? SystemColors.Window : a.BackColor;
            var f = a.FontData;
            if (!string.IsNullOrEmpty(f.Name) || f.SizeInPoints > 0 || f.Style != FontStyle.Regular) Font = f.ToFont(Parent?.Font ?? DefaultFont);
        }

        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); ApplyAppearance(); }
    }
}

namespace Infragistics.Win.UltraWinEditors
{
    /// <summary>A combo box listing the installed font families.</summary>
    public class UltraFontNameEditor : ComboBox, ISupportInitialize
    {
        Infragistics.Win.AutoCompleteMode _autoComplete;
        Infragistics.Win.DropDownStyle _dropDownStyle;

        public UltraFontNameEditor() { Items.AddRange(FontFamily.Families.Select(f => (object)f.Name).ToArray()); }

        public object Value { get => Text; set => Text = value?.ToString() ?? ""; }
        public new Infragistics.Win.AutoCompleteMode AutoCompleteMode
        {
            get => _autoComplete;
            set
            {
                _autoComplete = value;
                base.AutoCompleteMode = value == Infragistics.Win.AutoCompleteMode.Suggest ? System.Windows.Forms.AutoCompleteMode.Suggest : System.Windows.Forms.AutoCompleteMode.None;
                AutoCompleteSource = AutoCompleteSource.ListItems;
            }
        }
        /// <summary>
        /// Stored only; the list keeps the WinForms prefix matching of Suggest, so Contains
        /// filtering is not applied.
        /// </summary>
        public AutoSuggestFilterMode AutoSuggestFilterMode { get; set; }
        public new Infragistics.Win.DropDownStyle DropDownStyle
        {
            get => _dropDownStyle;
            // Any value sets ComboBoxStyle.DropDown on the base combo box.
            set { _dropDownStyle = value; base.DropDownStyle = ComboBoxStyle.DropDown; }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A text box with a drop-down button; the button (or a click on the read-only text) raises BeforeDropDown.</summary>
    public class UltraComboEditor : Control, ISupportInitialize
    {
        readonly TextBox _box = new TextBox { Dock = DockStyle.Fill, BackColor = SystemColors.Window };
        readonly Button _button = new Button { Dock = DockStyle.Right, Width = 18, Text = "▾", TabStop = false };

        public UltraComboEditor()
        {
            Controls.Add(_box);
            Controls.Add(_button);
            _button.Click += (s, e) => DropDown();
            _box.Click += (s, e) => { if (ReadOnly) DropDown(); };
            Appearance.Changed += () => _box.Font = Appearance.FontData.ToFont(Font);
        }

        public object Value { get => _box.Text; set => _box.Text = value?.ToString() ?? ""; }
        public bool ReadOnly { get => _box.ReadOnly; set => _box.ReadOnly = value; }
        public AppearanceBase Appearance { get; } = new Appearance();
        /// <summary>Raised before the list opens; Cancel keeps it closed.</summary>
        public event CancelEventHandler BeforeDropDown;

        /// <summary>
        /// No list opens after the event, whether or not Cancel is set.
        /// </summary>
        void DropDown() => BeforeDropDown?.Invoke(this, new CancelEventArgs());
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace Infragistics.Win.UltraMessageBox
{
    public class UltraMessageBoxManager : Component
    {
        public UltraMessageBoxManager(IContainer container) { container?.Add(this); }
        public Control ContainingControl { get; set; }
    }
}
