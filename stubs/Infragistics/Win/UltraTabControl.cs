// Stand-in for the Infragistics WinForms tab strip (UltraTabControl): written from this program's calls only.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using Infragistics.Win.UltraWinTabControl;

namespace Infragistics.Win.UltraWinTabs
{
    /// <summary>The header of one tab; Rect is in the tab control's client coordinates.</summary>
    public class TabItemUIElement : UIElement
    {
        internal TabItemUIElement(UIElement parent, Rectangle rect, UltraTab tab) : base(parent, rect, tab) { }
        public object TabItem => Context;
    }

    public class TabScrollingEventArgs : CancelEventArgs { }
}

namespace Infragistics.Win.UltraWinTabControl
{
    using Infragistics.Win.UltraWinTabs;

    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(UltraTab tab) { Tab = tab; }
        public UltraTab Tab { get; }
    }

    public class ActiveTabChangingEventArgs : CancelEventArgs
    {
        public ActiveTabChangingEventArgs(UltraTab tab) { Tab = tab; }
        public UltraTab Tab { get; }
    }

    public class TabPageMargins
    {
        public int Left { get; set; }
        public int Right { get; set; }
    }

    /// <summary>
    /// A hidden, empty panel in this stub that is never placed on the strip; in the library this
    /// page holds the controls that appear on every tab.
    /// </summary>
    public class UltraTabSharedControlsPage : Panel
    {
        public UltraTabSharedControlsPage() { Visible = false; }
    }

    public class UltraTab
    {
        string _text;
        internal readonly UltraTabControl Owner;
        internal UltraTab(UltraTabControl owner, string key, string text) { Owner = owner; Key = key; _text = text; }

        public string Key { get; set; }
        public string Text { get => _text; set { _text = value; Owner.Invalidate(); } }
        /// <summary>Position in the Tabs collection.</summary>
        public int Index => Owner.Tabs.IndexOf(this);
        /// <summary>Position on the strip; differs from Index once tabs are dragged.</summary>
        public int VisibleIndex { get => Owner.Order.IndexOf(this); set => Owner.MoveTab(this, value); }
        /// <summary>Setting True selects the tab (ActiveTabChanging, then SelectedTabChanged).</summary>
        public bool Selected { get => Owner.SelectedTab == this; set { if (value) Owner.SelectedTab = this; } }
        /// <summary>False pins the tab: it cannot be dragged, nor moved by a loaded tab order.</summary>
        public DefaultableBoolean AllowMoving { get; set; }
    }

    public class UltraTabsCollection : IEnumerable<UltraTab>
    {
        readonly UltraTabControl _owner;
        readonly List<UltraTab> _items = new List<UltraTab>();
        internal UltraTabsCollection(UltraTabControl owner) { _owner = owner; }

        public int Count => _items.Count;
        /// <summary>Throws ArgumentOutOfRangeException for a bad index.</summary>
        public UltraTab this[int index] => _items[index];
        /// <summary>Throws KeyNotFoundException when no tab has the key.</summary>
        public UltraTab this[string key] => _items.FirstOrDefault(t => t.Key == key) ?? throw new KeyNotFoundException("No tab has the key '" + key + "'.");
        public IEnumerator<UltraTab> GetEnumerator() => _items.ToList().GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
        internal int IndexOf(UltraTab tab) => _items.IndexOf(tab);

        public UltraTab Add(string key, string text) => Insert(_items.Count, key, text);

        /// <summary>Inserts at a collection index (and the same strip position); the first tab of an empty strip gets selected.</summary>
        public UltraTab Insert(int index, string key, string text)
        {
            var tab = new UltraTab(_owner, key, text);
            _items.Insert(index, tab);
            _owner.Order.Insert(Math.Min(index, _owner.Order.Count), tab);
            _owner.Invalidate();
            if (_owner.SelectedTab == null) _owner.SelectedTab = tab;
            return tab;
        }

        public void RemoveAt(int index) => Remove(_items[index]);

        /// <summary>Removing the selected tab selects the one now at its strip position (or the one before).</summary>
        public void Remove(UltraTab tab)
        {
            int pos = _owner.Order.IndexOf(tab);
            if (pos < 0) return;
            _items.Remove(tab);
            _owner.Order.Remove(tab);
            _owner.Invalidate();
            if (_owner.SelectedTab == tab)
                _owner.SetSelected(_owner.Order.Count == 0 ? null : _owner.Order[Math.Min(pos, _owner.Order.Count - 1)], true);
        }

        public void Clear()
        {
            _items.Clear();
            _owner.Order.Clear();
            _owner.Invalidate();
            _owner.SetSelected(null, true);
        }
    }

    /// <summary>A strip of keyed tabs drawn by the control itself (no pages).</summary>
    public class UltraTabControl : Control, ISupportInitialize
    {
        const int ArrowWidth = 18;
        internal readonly List<UltraTab> Order = new List<UltraTab>();
        UltraTab _selected, _drag;
        int _first;
        AppearanceBase _appearance, _activeAppearance, _selectedAppearance, _areaAppearance;

        public UltraTabControl()
        {
            Tabs = new UltraTabsCollection(this);
            DoubleBuffered = true;
            SetStyle(ControlStyles.ResizeRedraw, true);
        }

        public UltraTabsCollection Tabs { get; }
        public bool AllowTabMoving { get; set; }
        public UltraTabSharedControlsPage SharedControlsPage { get; set; }
        public DefaultableInteger SpaceAfterTabs { get; set; }
        public DefaultableInteger SpaceBeforeTabs { get; set; }
        /// <summary>
        /// TabPageMargins and UseOsThemes are only stored and never read here; the library uses
        /// them for the margins around the tab page area and for drawing with the operating
        /// system's theme.
        /// </summary>
        public TabPageMargins TabPageMargins { get; } = new TabPageMargins();
        public DefaultableBoolean UseOsThemes { get; set; }
        public AppearanceBase Appearance { get => _appearance; set => _appearance = Watch(value); }
        public AppearanceBase ActiveTabAppearance { get => _activeAppearance; set => _activeAppearance = Watch(value); }
        public AppearanceBase SelectedTabAppearance { get => _selectedAppearance; set => _selectedAppearance = Watch(value); }
        public AppearanceBase TabHeaderAreaAppearance { get => _areaAppearance; set => _areaAppearance = Watch(value); }
        /// <summary>
        /// Stored without a Changed handler and never drawn, since this stub has no tab list
        /// button; the library draws that button with this appearance.
        /// </summary>
        public AppearanceBase TabListButtonAppearance { get; set; }

        public event EventHandler<ActiveTabChangingEventArgs> ActiveTabChanging;
        public event EventHandler<SelectedTabChangedEventArgs> SelectedTabChanged;
        public event EventHandler<TabScrollingEventArgs> TabScrolling;

        /// <summary>
        /// Both empty here, so every setter takes effect at once; the library uses the pair to hold
        /// back its work until the designer code has set all properties.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        AppearanceBase Watch(AppearanceBase a) { if (a != null) a.Changed += Invalidate; Invalidate(); return a; }

        /// <summary>Setting it raises ActiveTabChanging (which may cancel) and then SelectedTabChanged.</summary>
        public UltraTab SelectedTab { get => _selected; set => SetSelected(value, false); }

        internal void SetSelected(UltraTab tab, bool removing)
        {
            if (tab == _selected && !removing) return;
            if (tab != null && !removing)   // a removal selects the next tab without asking
            {
                var e = new ActiveTabChangingEventArgs(tab);
                ActiveTabChanging?.Invoke(this, e);
                if (e.Cancel) { Invalidate(); return; }
            }
            _selected = tab;
            if (tab != null) EnsureVisible(tab);
            Invalidate();
            SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(tab));
        }

        internal void MoveTab(UltraTab tab, int position)
        {
            Order.Remove(tab);
            Order.Insert(Math.Max(0, Math.Min(position, Order.Count)), tab);
            Invalidate();
        }

        /// <summary>The root element; its children are the TabItemUIElement headers.</summary>
        public UIElement UIElement
        {
            get
            {
                UIElement root = null;
                root = new UIElement(null, ClientRectangle, null, () => TabRects().Select(p => (UIElement)new TabItemUIElement(root, p.Value, p.Key)).ToList());
                return root;
            }
        }

        /// <summary>Writes each tab key with its strip position as UTF-8 XML; the stream is left at its end.</summary>
        public void SaveTabOrderAsXml(Stream stream)
        {
            var root = new XElement("TabOrder", Order.Select((t, i) => new XElement("Tab", new XAttribute("Key", t.Key), new XAttribute("VisibleIndex", i))));
            using (var w = new StreamWriter(stream, new UTF8Encoding(false), 1024, true)) root.Save(w);
        }

        /// <summary>Puts the movable tabs in the saved order; pinned tabs keep their places; other XML throws.</summary>
        public void LoadTabOrderFromXml(Stream stream)
        {
            var root = XElement.Load(stream);
            if (root.Name != "TabOrder") throw new FormatException("Not a saved tab order.");
            var saved = root.Elements("Tab").GroupBy(e => (string)e.Attribute("Key")).ToDictionary(g => g.Key, g => (int)g.First().Attribute("VisibleIndex"));
            var movable = Order.Where(t => t.AllowMoving != DefaultableBoolean.False)
                .OrderBy(t => saved.TryGetValue(t.Key, out var i) ? i : int.MaxValue / 2 + Order.IndexOf(t)).ToList();
            int k = 0;
            var order = Order.Select(t => t.AllowMoving == DefaultableBoolean.False ? t : movable[k++]).ToList();
            Order.Clear();
            Order.AddRange(order);
            Invalidate();
        }

        int Start => SpaceBeforeTabs?.Value ?? 0;
        int End => ClientSize.Width - (SpaceAfterTabs?.Value ?? 0) - 2 * ArrowWidth;
        Rectangle LeftArrow => new Rectangle(ClientSize.Width - 2 * ArrowWidth, 0, ArrowWidth, ClientSize.Height);
        Rectangle RightArrow => new Rectangle(ClientSize.Width - ArrowWidth, 0, ArrowWidth, ClientSize.Height);
        Font TabFont => (_appearance?.FontData ?? new FontData()).ToFont(Font);

        /// <summary>Every tab's header rectangle in strip order; tabs scrolled out lie left of the strip.</summary>
        List<KeyValuePair<UltraTab, Rectangle>> TabRects()
        {
            var list = new List<KeyValuePair<UltraTab, Rectangle>>();
            var font = TabFont;
            int x = Start - Order.Take(_first).Sum(t => TabWidth(t, font));
            foreach (var t in Order)
            {
                int w = TabWidth(t, font);
                list.Add(new KeyValuePair<UltraTab, Rectangle>(t, new Rectangle(x, 0, w, ClientSize.Height - 2)));
                x += w;
            }
            return list;
        }

        static int TabWidth(UltraTab t, Font font) => TextRenderer.MeasureText(t.Text ?? "", font).Width + 16;

        void EnsureVisible(UltraTab tab)
        {
            int i = Order.IndexOf(tab);
            if (i < _first) _first = i;
            while (_first < i && TabRects()[i].Value.Right > End) _first++;
        }

        void Scroll(int delta)
        {
            int first = _first + delta;
            if (first < 0 || first >= Order.Count || (delta > 0 && TabRects().Last().Value.Right <= End)) return;
            var e = new TabScrollingEventArgs();
            TabScrolling?.Invoke(this, e);
            if (e.Cancel) return;
            _first = first;
            Invalidate();
        }

        UltraTab TabAt(Point p) => TabRects().FirstOrDefault(r => r.Value.Contains(p) && r.Value.Left >= Start && p.X < End).Key;

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                if (LeftArrow.Contains(e.Location)) Scroll(-1);
                else if (RightArrow.Contains(e.Location)) Scroll(1);
                else if (TabAt(e.Location) is UltraTab tab)
                {
                    SelectedTab = tab;
                    _drag = AllowTabMoving && tab.AllowMoving != DefaultableBoolean.False ? tab : null;
                }
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            var target = _drag == null || e.Button != MouseButtons.Left ? null : TabAt(e.Location);
            if (target != null && target != _drag && target.AllowMoving != DefaultableBoolean.False) MoveTab(_drag, target.VisibleIndex);
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e) { _drag = null; base.OnMouseUp(e); }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            using (var b = new SolidBrush(Pick(new[] { _areaAppearance }, a => a.BackColor, SystemColors.Control))) g.FillRectangle(b, ClientRectangle);
            var font = TabFont;
            g.SetClip(new Rectangle(Start, 0, Math.Max(0, End - Start), ClientSize.Height));
            foreach (var p in TabRects())
            {
                var r = p.Value;
                if (r.Right < Start || r.Left > End || r.Width <= 0 || r.Height <= 0) continue;
                bool sel = p.Key == _selected;
                var looks = sel ? new[] { _selectedAppearance, _activeAppearance, _appearance } : new[] { _appearance };
                Color back = Pick(looks, a => a.BackColor, SystemColors.Control), back2 = Pick(looks, a => a.BackColor2, back);
                Color fore = Pick(looks, a => a.ForeColor, SystemColors.ControlText);
                using (var b = new LinearGradientBrush(new Rectangle(r.X, r.Y, r.Width, r.Height + 1), back, back2, LinearGradientMode.Vertical))
                    g.FillRectangle(b, r);
                g.DrawRectangle(sel ? Pens.DimGray : Pens.Gray, r);
                TextRenderer.DrawText(g, p.Key.Text, font, r, fore, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
            }
            g.ResetClip();
            if (Order.Count > 0 && (_first > 0 || TabRects().Last().Value.Right > End))
            {
                ControlPaint.DrawScrollButton(g, LeftArrow, ScrollButton.Left, _first > 0 ? ButtonState.Normal : ButtonState.Inactive);
                ControlPaint.DrawScrollButton(g, RightArrow, ScrollButton.Right, ButtonState.Normal);
            }
            base.OnPaint(e);
        }

        static Color Pick(AppearanceBase[] looks, Func<AppearanceBase, Color> get, Color fallback)
        {
            foreach (var a in looks) if (a != null && !get(a).IsEmpty) return get(a);
            return fallback;
        }
    }
}
