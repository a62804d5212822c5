// Stand-in for the Infragistics document/report library: written from this program's calls only.
using System.Collections.Generic;
using Align = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Text
{
    public interface IText
    {
        TextAlignment Alignment { get; set; }
        Background Background { get; set; }
        void AddContent(string text, Style style);
        void AddContent(string text);
        void AddLineBreak();
    }

    public class Style
    {
        public Graphics.Font Font { get; }
        internal readonly Graphics.Brush Brush;
        public Style(Graphics.Font font, Graphics.Brush brush) { Font = font; Brush = brush; }
    }

    internal class TextImpl : IText
    {
        internal readonly float X, Y;
        // A run with a null style is a line break.
        internal readonly List<KeyValuePair<string, Style>> Runs = new List<KeyValuePair<string, Style>>();
        internal TextImpl(float x, float y) { X = x; Y = y; }

        public TextAlignment Alignment { get; set; } = new TextAlignment(Align.Left, Align.Top);
        public Background Background { get; set; }

        public void AddContent(string text, Style style) => Runs.Add(new KeyValuePair<string, Style>(text, style));
        public void AddContent(string text) => AddContent(text, new Style(new Graphics.Font("Arial", 10), Graphics.Brushes.Black));
        public void AddLineBreak() => Runs.Add(new KeyValuePair<string, Style>("\n", null));
    }
}
