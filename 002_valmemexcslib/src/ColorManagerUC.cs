using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace valmemex.cslib
{
    //====================================================
    // CLASS: the colour theme. The file is
    //   <AppColors><Style Key="..." BackColor="..." ForeColor="..." />...</AppColors>
    // with HTML colours; a Key is a control's Tag or a control type name (base types count).
    //====================================================
    public class ColorManagerUC : UserControl
    {
        private class ColorPair
        {
            public Color Back;
            public Color Fore;
        }

        private Dictionary<string, ColorPair> _styles = new Dictionary<string, ColorPair>();
        private string _loadedPath;
        private DateTime _loadedStamp;

        /// <summary>
        /// Reads the file unless this same file, unchanged, is already loaded. Throws on a missing
        /// or bad file and then keeps the colours it had.
        /// </summary>
        public void LoadStyleFromFile(string path)
        {
            DateTime stamp = File.GetLastWriteTimeUtc(path);
            if (path == _loadedPath && stamp == _loadedStamp)
                return;
            var doc = new XmlDocument();
            doc.Load(path);
            var styles = new Dictionary<string, ColorPair>();
            foreach (XmlElement e in doc.SelectNodes("/AppColors/Style"))
                styles[e.GetAttribute("Key")] = new ColorPair
                {
                    Back = ToColor(e.GetAttribute("BackColor")),
                    Fore = ToColor(e.GetAttribute("ForeColor"))
                };
            _styles = styles;
            _loadedPath = path;
            _loadedStamp = stamp;
        }

        private static Color ToColor(string html)
        {
            return html == "" ? Color.Empty : ColorTranslator.FromHtml(html);
        }

        public void ApplyStyles(Control root)
        {
            ApplyStyleToOneControl(root);
            foreach (Control child in root.Controls)
                ApplyStyles(child);
        }

        /// <summary>
        /// Gives the control the colours of its Tag style, else of its type or nearest base type.
        /// A control with no style is left alone.
        /// </summary>
        public void ApplyStyleToOneControl(Control c)
        {
            ColorPair style = null;
            string tag = c?.Tag as string;
            if (tag != null)
                _styles.TryGetValue(tag, out style);
            for (Type t = c?.GetType(); style == null && t != null; t = t.BaseType)
                _styles.TryGetValue(t.Name, out style);
            if (style == null)
                return;
            if (!style.Back.IsEmpty)
                c.BackColor = style.Back;
            if (!style.Fore.IsEmpty)
                c.ForeColor = style.Fore;
        }

        /// <summary>
        /// A missing key gives the window colour, or pink for ErrorBackground so errors still show.
        /// </summary>
        public Color GetBgColor(string key)
        {
            ColorPair style;
            if (key != null && _styles.TryGetValue(key, out style) && !style.Back.IsEmpty)
                return style.Back;
            return key == "ErrorBackground" ? Color.LightPink : SystemColors.Window;
        }

        public Color GetFgColor(string key)
        {
            ColorPair style;
            if (key != null && _styles.TryGetValue(key, out style) && !style.Fore.IsEmpty)
                return style.Fore;
            return SystemColors.WindowText;
        }
    }
    //====================================================
}
