// Stand-in for the Infragistics document/report library: written from this program's calls only.
namespace Infragistics.Documents.Reports.Graphics
{
    public class Color
    {
        internal readonly System.Drawing.Color Value;
        public Color(System.Drawing.Color color) { Value = color; }
    }

    public static class Colors
    {
        public static Color Black => new Color(System.Drawing.Color.Black);
    }

    public class Font
    {
        internal string Name;
        internal bool Bold, Italic;
        public float Size { get; set; }

        public Font(System.Drawing.Font font) : this(font.Name, font.SizeInPoints) { Bold = font.Bold; Italic = font.Italic; }
        internal Font(string name, float size) { Name = name; Size = size; }
    }

    public abstract class Brush
    {
        internal abstract System.Drawing.Color Color { get; }
    }

    public class SolidColorBrush : Brush
    {
        private readonly System.Drawing.Color color;
        public SolidColorBrush(System.Drawing.Brush brush) { color = ((System.Drawing.SolidBrush)brush).Color; }
        internal SolidColorBrush(System.Drawing.Color color) { this.color = color; }
        internal override System.Drawing.Color Color => color;
    }

    public static class Brushes
    {
        public static Brush Black => new SolidColorBrush(System.Drawing.Color.Black);
    }

    public class Pen
    {
        internal readonly Color Color;
        internal readonly float Width;
        public Pen(Color color, float width) { Color = color; Width = width; }
    }
}
