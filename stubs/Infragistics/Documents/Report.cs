// Stand-in for the Infragistics document/report library: written from this program's calls only.
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Report
{
    public enum FileFormat { PDF }
    public enum PageOrientation { Portrait, Landscape }
    public enum Alignment { Left, Center, Right, Top, Middle, Bottom }

    public class PageSize
    {
        internal readonly float Width, Height;
        internal PageSize(float width, float height) { Width = width; Height = height; }
    }

    public static class PageSizes
    {
        public static PageSize Letter => new PageSize(612, 792);
    }

    public class TextAlignment
    {
        public Alignment Horizontal { get; set; }
        public Alignment Vertical { get; set; }
        public TextAlignment(Alignment horizontal, Alignment vertical) { Horizontal = horizontal; Vertical = vertical; }
    }

    public class Background
    {
        internal readonly Graphics.Color Color;
        public Background(Graphics.Color color) { Color = color; }
    }

    public class PrintingPreferences
    {
        public bool FitToMargins { get; set; }
    }

    public class ReportPreferences
    {
        public PrintingPreferences Printing { get; } = new PrintingPreferences();
    }

    public class Report
    {
        internal readonly List<Section.SectionImpl> Sections = new List<Section.SectionImpl>();

        public ReportPreferences Preferences { get; } = new ReportPreferences();

        public Section.ISection AddSection()
        {
            var section = new Section.SectionImpl();
            Sections.Add(section);
            return section;
        }

        /// <summary>
        /// The format argument is ignored and PDF is always written, unlike Infragistics, whose
        /// Publish writes the format it is given.
        /// </summary>
        public void Publish(string path, FileFormat format)
        {
            PdfRenderer.Write(this, path);
        }
    }

    public interface ICanvas
    {
        Graphics.Pen Pen { get; set; }
        Graphics.Font Font { get; set; }
        Graphics.Brush Brush { get; set; }
        void DrawString(float x, float y, string text);
        void DrawLine(float x1, float y1, float x2, float y2);
    }

    // Records the drawing calls; the renderer replays them in the canvas's own coordinates.
    internal class Canvas : ICanvas
    {
        internal readonly float X, Y;
        internal double Bottom;   // the lowest point drawn, below the canvas's own top
        internal readonly List<System.Action<PdfSharp.Drawing.XGraphics, double, double>> Ops = new List<System.Action<PdfSharp.Drawing.XGraphics, double, double>>();
        internal Canvas(float x, float y) { X = x; Y = y; }

        public Graphics.Pen Pen { get; set; } = new Graphics.Pen(Graphics.Colors.Black, 1);
        public Graphics.Font Font { get; set; } = new Graphics.Font("Arial", 10);
        public Graphics.Brush Brush { get; set; } = Graphics.Brushes.Black;

        public void DrawString(float x, float y, string text)
        {
            var font = PdfRenderer.XFontOf(Font);
            var brush = PdfRenderer.XBrushOf(Brush);
            Bottom = System.Math.Max(Bottom, y + font.GetHeight());
            Ops.Add((g, ox, oy) => g.DrawString(text, font, brush, ox + x, oy + y, PdfSharp.Drawing.XStringFormats.TopLeft));
        }

        public void DrawLine(float x1, float y1, float x2, float y2)
        {
            var pen = new PdfSharp.Drawing.XPen(PdfRenderer.XColorOf(Pen.Color.Value), Pen.Width);
            Bottom = System.Math.Max(Bottom, System.Math.Max(y1, y2) + Pen.Width / 2);
            Ops.Add((g, ox, oy) => g.DrawLine(pen, ox + x1, oy + y1, ox + x2, oy + y2));
        }
    }
}
