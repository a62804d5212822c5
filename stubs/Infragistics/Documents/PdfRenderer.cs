// Stand-in for the Infragistics document/report library: written from this program's calls only.
// Publish lays the sections out on pages and draws them with PDFsharp.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;
using Infragistics.Documents.Reports.Report.Section;
using Infragistics.Documents.Reports.Report.Text;

namespace Infragistics.Documents.Reports.Report
{
    // Every family maps to DejaVu Sans (Debian package fonts-dejavu-core); italic is simulated.
    internal class DejaVuFontResolver : IFontResolver
    {
        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic) =>
            new FontResolverInfo(bold ? "DejaVuSans-Bold" : "DejaVuSans", false, italic);

        public byte[] GetFont(string faceName) => File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/" + faceName + ".ttf");
    }

    internal static class PdfRenderer
    {
        private class Piece { internal string Text; internal XFont Font; internal XBrush Brush; internal double X, Width; }
        private class Line { internal readonly List<Piece> Pieces = new List<Piece>(); internal double Width, Height; }

        static PdfRenderer()
        {
            if (GlobalFontSettings.FontResolver == null)
                GlobalFontSettings.FontResolver = new DejaVuFontResolver();
        }

        internal static XColor XColorOf(System.Drawing.Color c) => XColor.FromArgb(c.A, c.R, c.G, c.B);
        internal static XBrush XBrushOf(Graphics.Brush b) => new XSolidBrush(XColorOf(b.Color));
        internal static XFont XFontOf(Graphics.Font f) =>
            new XFont(f.Name, f.Size, (f.Bold ? XFontStyleEx.Bold : 0) | (f.Italic ? XFontStyleEx.Italic : 0));

        internal static void Write(Report report, string path)
        {
            var doc = new PdfDocument();
            foreach (var section in report.Sections)
                WriteSection(doc, section);
            doc.Save(path);
        }

        private static void WriteSection(PdfDocument doc, SectionImpl s)
        {
            double w = s.PageSize.Width, h = s.PageSize.Height;
            if (s.Orientation == PageOrientation.Landscape) { w = s.PageSize.Height; h = s.PageSize.Width; }
            var m = s.PageMargins;
            double contentW = w - m.Left - m.Right;
            var measure = XGraphics.CreateMeasureContext(new XSize(w, h), XGraphicsUnit.Point, XPageDirection.Downwards);
            // The page number keeps a line of its own: above the header and body, or below the footer.
            var n = s.PageNumbering;
            var numFont = XFontOf(n.Style.Font);
            double numTop = Place(n.Alignment.Vertical, m.Top, h - m.Bottom, numFont.GetHeight()) + n.OffsetY;
            bool numBelow = n.Alignment.Vertical == Alignment.Bottom;
            double pageTop = numBelow ? m.Top : Math.Max(m.Top, numTop + numFont.GetHeight());
            double pageBottom = numBelow ? Math.Min(h - m.Bottom, numTop) : h - m.Bottom;
            double headerH = 0, footerH = 0;
            var header = s.Header == null ? null : LayoutBand(measure, s.Header, contentW, out headerH);
            var footer = s.Footer == null ? null : LayoutBand(measure, s.Footer, contentW, out footerH);
            double bodyBottom = pageBottom - footerH;
            Func<int, bool> hasHeader = p => header != null && (p == 0 || s.Header.Repeat);
            Func<int, double> bodyTop = p => pageTop + (hasHeader(p) ? headerH : 0);

            // Lay the tables out first, so the page count is known for the page numbers.
            var pages = new List<List<Action<XGraphics>>> { new List<Action<XGraphics>>() };
            double y = bodyTop(0);
            foreach (var t in s.Tables)
            {
                var font = XFontOf(t.Font);
                var bold = new XFont(t.Font.Name, t.Font.Size, XFontStyleEx.Bold);
                var captions = t.Captions.Select((c, i) => Wrap(measure, new[] { Run(c, bold, XBrushes.Black) }, t.Widths[i] - 4)).ToArray();
                double captionH = captions.Max(l => l.Sum(x => x.Height)) + 4;
                double rowH = font.GetHeight() + 4;
                Action<List<Action<XGraphics>>, double> addCaptions = (page, top) =>
                    page.Add(g => DrawRow(g, m.Left, top, captionH, t.Widths, i => captions[i], XColor.FromArgb(230, 230, 230)));
                addCaptions(pages.Last(), y);
                y += captionH;
                foreach (var row in t.Rows)
                {
                    if (y + rowH > bodyBottom)
                    {
                        pages.Add(new List<Action<XGraphics>>());
                        y = bodyTop(pages.Count - 1);
                        addCaptions(pages.Last(), y);
                        y += captionH;
                    }
                    double top = y;
                    var cells = row.Select(c => new List<Line> { Wrap(measure, new[] { Run(c, font, XBrushes.Black) }, double.MaxValue)[0] }).ToArray();
                    pages.Last().Add(g => DrawRow(g, m.Left, top, rowH, t.Widths, i => cells[i], XColors.White));
                    y += rowH;
                }
            }

            for (int p = 0; p < pages.Count; p++)
            {
                var page = doc.AddPage();
                page.Width = XUnit.FromPoint(w);
                page.Height = XUnit.FromPoint(h);
                using (var g = XGraphics.FromPdfPage(page))
                {
                    if (hasHeader(p))
                        foreach (var draw in header) draw(g, m.Left, pageTop);
                    foreach (var draw in pages[p]) draw(g);
                    if (footer != null)
                        foreach (var draw in footer) draw(g, m.Left, bodyBottom);
                    if (p > 0 || !n.SkipFirst)
                    {
                        string text = n.Template.Replace("[Page #]", (p + 1).ToString()).Replace("[TotalPages]", pages.Count.ToString());
                        double x = Place(n.Alignment.Horizontal, m.Left, w - m.Right, g.MeasureString(text, numFont).Width) + n.OffsetX;
                        g.DrawString(text, numFont, XBrushOf(n.Style.Brush), x, numTop, XStringFormats.TopLeft);
                    }
                }
            }
        }

        // Where a box of the given size starts between from and to under the alignment.
        private static double Place(Alignment a, double from, double to, double size) =>
            a == Alignment.Right || a == Alignment.Bottom ? to - size
            : a == Alignment.Center || a == Alignment.Middle ? (from + to - size) / 2
            : from;

        private static Piece Run(string text, XFont font, XBrush brush) => new Piece { Text = text, Font = font, Brush = brush };

        // Breaks runs into lines no wider than width, at spaces and at line breaks.
        private static List<Line> Wrap(XGraphics g, IEnumerable<Piece> runs, double width)
        {
            var lines = new List<Line> { new Line() };
            foreach (var run in runs)
            {
                var paragraphs = (run.Text ?? "").Replace("\r\n", "\n").Split('\n');
                for (int k = 0; k < paragraphs.Length; k++)
                {
                    if (k > 0) lines.Add(new Line { Height = run.Font.GetHeight() });
                    foreach (var word in Regex.Split(paragraphs[k], @"(?<=\s)").Where(x => x.Length > 0))
                    {
                        var line = lines.Last();
                        double ww = g.MeasureString(word, run.Font).Width;
                        if (line.Width + ww > width && line.Pieces.Count > 0)
                            lines.Add(line = new Line());
                        line.Pieces.Add(new Piece { Text = word, Font = run.Font, Brush = run.Brush, X = line.Width, Width = ww });
                        line.Width += ww;
                        line.Height = Math.Max(line.Height, run.Font.GetHeight());
                    }
                    lines.Last().Height = Math.Max(lines.Last().Height, run.Font.GetHeight());
                }
            }
            return lines;
        }

        private static void DrawLines(XGraphics g, List<Line> lines, double x, double y, double width, Alignment horizontal)
        {
            foreach (var line in lines)
            {
                double lx = Place(horizontal, x, x + width, line.Width);
                foreach (var piece in line.Pieces)
                    g.DrawString(piece.Text, piece.Font, piece.Brush, lx + piece.X, y, XStringFormats.TopLeft);
                y += line.Height;
            }
        }

        private static void DrawRow(XGraphics g, double x, double y, double height, float[] widths, Func<int, List<Line>> cell, XColor back)
        {
            var border = new XPen(XColors.Gray, 0.5);
            for (int i = 0; i < widths.Length; i++)
            {
                var rect = new XRect(x, y, widths[i], height);
                g.DrawRectangle(border, new XSolidBrush(back), rect);
                g.Save();
                g.IntersectClip(rect);
                DrawLines(g, cell(i), x + 2, y + 2, widths[i] - 4, Alignment.Left);
                g.Restore();
                x += widths[i];
            }
        }

        // Lays a band out from its top: each text or canvas starts at its own offset, or lower where the one
        // above it runs further down, so none prints over another; the band grows to hold them all.
        private static List<Action<XGraphics, double, double>> LayoutBand(XGraphics measure, Band band, double width, out double height)
        {
            var draws = new List<Action<XGraphics, double, double>>();
            double bottom = 0;
            foreach (var item in band.Texts.Cast<object>().Concat(band.Canvases).OrderBy(i => (i as Text.TextImpl)?.Y ?? ((Canvas)i).Y))
            {
                if (item is Canvas c)
                {
                    double top = Math.Max(c.Y, bottom);
                    draws.Add((g, x, y) => { foreach (var op in c.Ops) op(g, x + c.X, y + top); });
                    bottom = top + c.Bottom;
                    continue;
                }
                var t = (Text.TextImpl)item;
                var lines = Wrap(measure, Runs(t), width - t.X);
                double textH = lines.Sum(l => l.Height), from = Math.Max(t.Y, bottom);
                double textTop = Place(t.Alignment.Vertical, from, Math.Max(band.Height, from + textH), textH);
                draws.Add((g, x, y) =>
                {
                    if (t.Background != null && t.Background.Color.Value.A > 0)
                        g.DrawRectangle(new XSolidBrush(XColorOf(t.Background.Color.Value)), x + t.X, y + textTop, width - t.X, textH);
                    DrawLines(g, lines, x + t.X, y + textTop, width - t.X, t.Alignment.Horizontal);
                });
                bottom = textTop + textH;
            }
            height = Math.Max(band.Height, bottom);
            return draws;
        }

        // A text's runs; a line break is as high as the text before it.
        private static IEnumerable<Piece> Runs(Text.TextImpl t)
        {
            var font = new Graphics.Font("Arial", 10);
            foreach (var r in t.Runs)
            {
                if (r.Value != null) font = r.Value.Font;
                yield return Run(r.Key, XFontOf(font), r.Value == null ? XBrushes.Black : XBrushOf(r.Value.Brush));
            }
        }
    }
}
