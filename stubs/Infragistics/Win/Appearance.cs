// Stand-in for the Infragistics WinForms controls (appearances, UI elements, shared enums): written from this program's calls only.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default = 0, True = 1, False = 2 }
    /// <summary>
    /// Declares no members here, unlike Infragistics, where it has one flag per appearance
    /// property.
    /// </summary>
    public enum AppearancePropFlags : long { }
    public enum UIElementBorderStyle { Default, None, Solid }
    public enum GradientStyle { Default, Vertical, Horizontal }
    public enum GradientAlignment { Default, Element }
    public enum Alpha { Default, UseAlphaLevel }
    public enum TextTrimming { Default, Word, Character }
    public enum HeaderStyle { Default, Standard }
    public enum TextRenderingMode { Default, GDIPlus }
    public enum AutoCompleteMode { Default, Suggest }
    public enum AutoSuggestFilterMode { Default, Contains }
    public enum DropDownStyle { Default, DropDown }

    public class DefaultableInteger
    {
        public DefaultableInteger(int value) { Value = value; }
        public int Value { get; }
    }

    /// <summary>Font settings of an appearance; unset parts are null, 0 or Default.</summary>
    public class FontData
    {
        string _name; float _size; DefaultableBoolean _bold, _italic;
        internal Action Changed;
        public string Name { get => _name; set { _name = value; Changed?.Invoke(); } }
        public float SizeInPoints { get => _size; set { _size = value; Changed?.Invoke(); } }
        public DefaultableBoolean Bold { get => _bold; set { _bold = value; Changed?.Invoke(); } }
        public DefaultableBoolean Italic { get => _italic; set { _italic = value; Changed?.Invoke(); } }
        public string BoldAsString { set => Bold = bool.Parse(value) ? DefaultableBoolean.True : DefaultableBoolean.False; }

        internal FontStyle Style => (_bold == DefaultableBoolean.True ? FontStyle.Bold : 0) | (_italic == DefaultableBoolean.True ? FontStyle.Italic : 0);

        static readonly Dictionary<string, Font> fonts = new Dictionary<string, Font>();
        /// <summary>The GDI font for these settings, missing parts taken from <paramref name="fallback"/>.</summary>
        internal Font ToFont(Font fallback)
        {
            string name = string.IsNullOrEmpty(_name) ? fallback.Name : _name;
            float size = _size > 0 ? _size : fallback.SizeInPoints;
            var style = Style;
            string k = name + "|" + size + "|" + (int)style;
            lock (fonts)
            {
                if (!fonts.TryGetValue(k, out var f)) fonts[k] = f = new Font(name, size, style);
                return f;
            }
        }
    }

    public class AppearanceBase
    {
        Color _fore, _back, _back2;
        internal event Action Changed;
        public AppearanceBase() { FontData = new FontData { Changed = OnChanged }; }
        void OnChanged() => Changed?.Invoke();

        public Color ForeColor { get => _fore; set { _fore = value; OnChanged(); } }
        public Color BackColor { get => _back; set { _back = value; OnChanged(); } }
        public Color BackColor2 { get => _back2; set { _back2 = value; OnChanged(); } }
        public FontData FontData { get; }
        /// <summary>
        /// This and the properties below it are plain auto-properties: setting them raises no
        /// Changed, unlike the colour and font setters above.
        /// </summary>
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public Color BorderColor { get; set; }
        public Alpha BorderAlpha { get; set; }
        public Color ForeColorDisabled { get; set; }
        public string TextHAlignAsString { get; set; }
        public string TextVAlignAsString { get; set; }
        public TextTrimming TextTrimming { get; set; }

        /// <summary>Fills the parts of <paramref name="data"/> still unset from the first appearance in the chain that sets them.</summary>
        internal static void Resolve(AppearanceData data, Font fallback, Color fore, Color back, params AppearanceBase[] chain)
        {
            foreach (var a in chain.Where(x => x != null))
            {
                if (data.ForeColor.IsEmpty) data.ForeColor = a.ForeColor;
                if (data.BackColor.IsEmpty) data.BackColor = a.BackColor;
                var f = data.FontData; var s = a.FontData;
                if (string.IsNullOrEmpty(f.Name)) f.Name = s.Name;
                if (f.SizeInPoints <= 0) f.SizeInPoints = s.SizeInPoints;
                if (f.Bold == DefaultableBoolean.Default) f.Bold = s.Bold;
                if (f.Italic == DefaultableBoolean.Default) f.Italic = s.Italic;
            }
            if (data.ForeColor.IsEmpty) data.ForeColor = fore;
            if (data.BackColor.IsEmpty) data.BackColor = back;
            if (string.IsNullOrEmpty(data.FontData.Name)) data.FontData.Name = fallback.Name;
            if (data.FontData.SizeInPoints <= 0) data.FontData.SizeInPoints = fallback.SizeInPoints;
            if (data.FontData.Bold == DefaultableBoolean.Default) data.FontData.Bold = fallback.Bold ? DefaultableBoolean.True : DefaultableBoolean.False;
            if (data.FontData.Italic == DefaultableBoolean.Default) data.FontData.Italic = fallback.Italic ? DefaultableBoolean.True : DefaultableBoolean.False;
        }
    }

    public class Appearance : AppearanceBase { }

    /// <summary>An effective (resolved) appearance.</summary>
    public class AppearanceData
    {
        public Color ForeColor { get; set; }
        public Color BackColor { get; set; }
        public FontData FontData { get; } = new FontData();
    }

    /// <summary>A rectangle of a control, with the object it shows (Context) and its child elements.</summary>
    public class UIElement
    {
        readonly Func<IEnumerable<UIElement>> _children;
        internal UIElement(UIElement parent, Rectangle rect, object context, Func<IEnumerable<UIElement>> children = null)
        { Parent = parent; Rect = rect; Context = context; _children = children; }
        internal Func<Point> LastMouse;

        public UIElement Parent { get; }
        public Rectangle Rect { get; }
        internal object Context { get; }
        IEnumerable<UIElement> Children => _children?.Invoke() ?? Enumerable.Empty<UIElement>();

        public UIElement ElementFromPoint(Point point)
        {
            var child = Children.FirstOrDefault(c => c.Rect.Contains(point));
            return child == null ? this : child.ElementFromPoint(point);
        }

        public object GetContext(Type type)
        {
            for (var e = this; e != null; e = e.Parent)
                if (e.Context != null && type.IsInstanceOfType(e.Context)) return e.Context;
            return null;
        }

        public UIElement GetAncestor(Type type)
        {
            for (var e = this; e != null; e = e.Parent)
                if (type.IsInstanceOfType(e)) return e;
            return null;
        }

        public UIElement GetDescendant(Type type, object context)
        {
            foreach (var c in Children)
            {
                if (type.IsInstanceOfType(c) && Equals(c.Context, context)) return c;
                var d = c.GetDescendant(type, context);
                if (d != null) return d;
            }
            return null;
        }

        /// <summary>The element under the last mouse position over the control.</summary>
        public UIElement LastElementEntered => LastMouse == null ? this : ElementFromPoint(LastMouse());
    }
}
